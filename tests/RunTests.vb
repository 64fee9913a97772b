Imports System.Net

Public Class RunTests
  Private Shared ReadOnly Files As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))

  ' The hotfile.com stand-in, reached through the proxy setting as the program reaches it when started
  ' from the README.
  Shared Sub New()
    Directory.CreateDirectory(Files)
    Dim free As New Sockets.TcpListener(IPAddress.Loopback, 0)
    free.Start()
    Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
    free.Stop()
    HotFile.Server.Start(Files, port, 0, 0)
    WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", port)
  End Sub

  Private Shared Sub Queue(ByVal app As Driver, ByVal ParamArray names() As String)
    Directory.CreateDirectory(Path.Combine(app.Folder, "in"))
    For Each name As String In names
      Call New Downloadings().InsertNewURL(Driver.Link("http://hotfile.com/dl/1/k/" & name & ".html", Path.Combine(app.Folder, "in")))
    Next
  End Sub

  <Fact>
  Public Sub StartDownloadsEachCheckedLinkAndMovesItToCompleted()
    Dim bytes(150000) As Byte
    Call New Random(7).NextBytes(bytes)
    File.WriteAllBytes(Path.Combine(Files, "one.bin"), bytes)
    Driver.Run(Sub(app)
      Queue(app, "one.bin", "missing.bin")
      Dim main As FrmMain = app.Show()
      ' The first run downloads one.bin alone, so that it ends with the session's first download.
      main.Lst.Items(1).Checked = False
      main.btnStart.PerformClick()
      Assert.True(app.Pump(Function() app.Messages.Count > 0))
      Assert.Equal(bytes, File.ReadAllBytes(Path.Combine(app.Folder, "in", "one.bin")))
      Assert.Equal("http://hotfile.com/dl/1/k/one.bin.html", New Completeds().GetRecords().Single().URL)
      Assert.Equal("Completed (1)", main.TV.Nodes(0).Nodes("Completed").Text)
      main.Lst.Items(0).Checked = True
      main.btnStart.PerformClick()
      Assert.True(app.Pump(Function() app.Messages.Count > 1))
      Assert.Equal(Enumerable.Repeat("There isn't any Item 'Checked' for Download.", 2), app.Messages)
      Dim failed As ListViewItem = main.Lst.Items.Cast(Of ListViewItem).Single()
      Assert.Equal({"http://hotfile.com/dl/1/k/missing.bin.html", "Error"}, {failed.Text, failed.SubItems(1).Text})
      Assert.False(failed.Checked)
      Assert.True(main.Lst.Enabled)
      ' The run has ended, so Stop, which expects a checked row, is off.
      Assert.False(main.btnStop.Enabled)
    End Sub)
  End Sub
End Class
