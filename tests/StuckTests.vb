Imports System.Reflection

Public Class StuckTests
  <Fact>
  Public Sub FiveMinutesAt99PercentMovesTheRowToTheEndAndStartsTheNext()
    Driver.Run(Sub(app)
      For Each name As String In {"first", "second"}
        Call New Downloadings().InsertNewURL(Driver.Link("http://127.0.0.1:9/" & name & ".html", app.Folder))
      Next
      Dim main As FrmMain = app.Show()
      main.btnStart.PerformClick()
      main.Percents99.Enabled = True
      GetType(FrmMain).GetField("Percents99_Count", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, 300)
      GetType(FrmMain).GetMethod("Percents99_Tick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {main.Percents99, EventArgs.Empty})
      Assert.Equal({"http://127.0.0.1:9/second.html", "http://127.0.0.1:9/first.html"}, main.Lst.Items.Cast(Of ListViewItem).Select(Function(row) row.Text))
      Assert.Equal({"Navigating", "Retry on last"}, main.Lst.Items.Cast(Of ListViewItem).Select(Function(row) row.SubItems(1).Text))
      ' Its folder column is still laid out on its own row, not on the row that it left.
      Dim moved As ListViewItem = main.Lst.Items(1)
      Assert.Equal(moved.Bounds.Y, moved.SubItems(2).Bounds.Y)
      Assert.False(main.Lst.Enabled)
      ' The watchdog stops with the download that it aborted, so it does not abort the next one.
      Assert.False(main.Percents99.Enabled)
    End Sub)
  End Sub
End Class
