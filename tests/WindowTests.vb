''' <summary>
''' Drives the main window through a queued local page whose download button is still disabled,
''' checking the wait countdown, copying and re-detecting the page, the question asked before
''' stopping or closing a running download, a plain exit and the About box. Each test queues inside
''' Driver.Run before app.Show, presses controls, and then reads app.Messages and the window's
''' state.
''' </summary>
Public Class WindowTests
  ' A page whose download button is still disabled, as hotfile.com shows it while the wait runs.
  Private Shared Sub Waiting(ByVal app As Driver)
    Dim page As String = Path.Combine(app.Folder, "wait.html")
    File.WriteAllText(page, "<html><body><h2>file.zip</h2><div id=freebut> <input type=button class=disabled value=""REGULAR DOWNLOAD""></div><span class=size>| 1.0 KB</span></body></html>")
    ' The page is queued by its file URI, so the run loads it from disk with no server, and
    ' app.Folder is given as its folder.
    Call New Downloadings().InsertNewURL(Driver.Link(New Uri(page).AbsoluteUri, app.Folder))
  End Sub

  <Fact>
  Public Sub AWaitingPageCountsDownAndCanBeCopiedAndDetectedAgain()
    Driver.Run(Sub(app)
      Waiting(app)
      Dim main As FrmMain = app.Show()
      main.btnStart.PerformClick()
      ' Pump's result is asserted, so the test fails if the countdown text never shows.
      Assert.True(app.Pump(Function() main.Statusbar.Text.StartsWith("Refresh Timeout: ")))
      Assert.True(main.RefreshTimer.Enabled)
      main.mnmSavetoClipboard.PerformClick()
      Assert.Contains("<div id=freebut> <input type=button class=disabled", Clipboard.GetText())
      main.mnmTryDetection.PerformClick()
      Assert.Equal("Detected Disabled 'REGULAR DOWNLOAD' button...", main.Statusbar.Text)
    End Sub)
  End Sub

  <Fact>
  Public Sub StopAsksThenStopsTheRun()
    Driver.Run(Sub(app)
      Waiting(app)
      Dim main As FrmMain = app.Show()
      main.btnStart.PerformClick()
      ' A cancelled answer leaves the run going, which the still disabled list confirms.
      app.Answer = DialogResult.Cancel
      main.btnStop.PerformClick()
      Assert.False(main.Lst.Enabled)
      app.Answer = DialogResult.OK
      main.btnStop.PerformClick()
      ' Index 1 is read because the cancelled press already added one message, as the closing test
      ' shows for a single press.
      Assert.StartsWith("Hotfile.com doesn't support resume for downloads.", app.Messages(1))
      Assert.Equal("Stoped", main.Lst.Items(0).SubItems(1).Text)
      Assert.True(main.Lst.Enabled AndAlso main.TV.Enabled)
      Assert.False(main.RefreshTimer.Enabled)
    End Sub)
  End Sub

  <Fact>
  Public Sub ClosingDuringARunAsksFirst()
    Driver.Run(Sub(app)
      Waiting(app)
      Dim main As FrmMain = app.Show()
      main.btnStart.PerformClick()
      app.Answer = DialogResult.Cancel
      ' Cancelling the close keeps the window shown and the run locked.
      main.mnuClose.PerformClick()
      Assert.StartsWith("Hotfile.com doesn't support resume for downloads.", app.Messages.Single())
      Assert.True(main.Visible AndAlso Not main.Lst.Enabled)
    End Sub)
  End Sub

  <Fact>
  Public Sub ExitClosesTheWindow()
    Driver.Run(Sub(app)
      Dim main As FrmMain = app.Show()
      ' With no run started, closing asks nothing.
      main.mnuClose.PerformClick()
      Assert.True(main.IsDisposed)
      Assert.Empty(app.Messages)
    End Sub)
  End Sub

  <Fact>
  Public Sub AboutShowsTheProductAndItsVersion()
    Driver.Run(Sub(app)
      Dim main As FrmMain = app.Show()
      Dim shown As String() = Nothing
      ' The About box is answered from inside so OK closes it and the menu click returns.
      app.Drive = Sub(form)
                    Dim about As AboutBox = CType(form, AboutBox)
                    shown = {about.lblProduct.Text, about.lblVersion.Text}
                    about.btnOK.PerformClick()
                  End Sub
      main.AboutToolStripMenuItem.PerformClick()
      Assert.Equal({"HotFile AutoDownloader", "Version 1.0.0.0"}, shown)
    End Sub)
  End Sub
End Class
