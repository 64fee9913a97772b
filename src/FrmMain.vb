' Drives queued downloads from a form: each checked URL is opened in an embedded browser, the
' page's download buttons are clicked, and the file link found in the page is fetched with a
' WebClient. TryDetection, fired by page loads and timers, finds the link and starts
' DownLoadFileInBackground. The WebClient's completion handler files the record as completed or
' failed and calls StartNext, which begins the next checked row. The browser, WebClient, row and
' tree-node text, and the three record stores are shared by these handlers, with
' Lst.CheckedItems(0) always standing for the current item. Three timers cover polling and page
' refresh, tray icon blinking, and downloads that sit at 99 percent.
Imports System.Net
Imports System.IO
Imports System.Threading
Public Class FrmMain
  ''' <summary>
  ''' One store per tree node, looked up by URL text or by ID; a returned ID above zero is taken to
  ''' mean the record exists.
  ''' </summary>
  Private Downloadings As New Downloadings
  Private Completeds As New Completeds
  Private Faileds As New Faileds
  ''' <summary>
  ''' Counts RefreshTimer ticks since the last navigation; above 60 the page is fully reloaded.
  ''' </summary>
  Dim WaitCount As Integer = 0           'Auto Refresh every 60 Seconds
  Dim isClickedOnFree As Boolean = False 'For Click Button one time
  Dim Detected As Boolean = False        'Realy Downloading...
  Dim URL As String                      'Download Url Detected
  Dim Filepath As String                 'File destination 
  Dim Filesize As Integer = 0
  Dim FileTempSize As String = ""        'Just show to user
  ''' <summary>
  ''' While True, Lst_ItemChecked ignores check changes, so filling or importing rows does not write
  ''' their checks back to a store; it starts True until the first tree selection.
  ''' </summary>
  Dim Loading As Boolean = True
  ''' <summary>
  ''' Selects which of two tray icons NotifyTimer shows next, giving a blink.
  ''' </summary>
  Dim Notify As Integer = 0
  Dim Wc As WebClient
  ''' <summary>
  ''' Created once; a thread can be started only once, so only the first download goes through it
  ''' and later ones call DownLoadFileInBackground directly.
  ''' </summary>
  Dim Th As New Thread(AddressOf DownLoadFileInBackground)
  ''' <summary>
  ''' Number of Percents99 ticks spent at 99 percent; at 300 the download is abandoned and requeued.
  ''' </summary>
  Dim Percents99_Count As Integer = 0
  ''' <summary>
  ''' Sub-item indexes within a row; index 0, the row's Text, holds the URL.
  ''' </summary>
  Private Const CColStatus As Integer = 1
  Private Const CColPath As Integer = 2
  Private Const CColTime As Integer = 3
  Private Const CColFileSize As Integer = 4
  Private Const CColDescription As Integer = 5
  ''' <summary>
  ''' The item being worked on is always Lst.CheckedItems(0). Finished rows are removed and failed
  ''' ones unchecked, so each call moves on to the next checked row. With none left, the run ends:
  ''' the action after all downloads is taken when it is set, and the list and tree are unlocked.
  ''' </summary>
  Sub StartNext()
    If Lst.CheckedItems.Count() > 0 Then
      ' Lets RefreshTimer click the 'Free' button once more for this new item.
      isClickedOnFree = False
      Dim tmpstr As String = Lst.CheckedItems(0).Text
      Lst.CheckedItems(0).SubItems(CColStatus).Text = "Navigating"
      ' Loading the page raises DocumentCompleted, which runs TryDetection for this row.
      Browser.Navigate(tmpstr)
    Else
      RefreshTimer.Enabled = False
      If FrmSettings.Activate.Checked() = True Then
        FrmSettings.runProgram()
      End If
      ' Reached at the natural end of a run as well as when nothing was checked.
      MsgBox("There isn't any Item 'Checked' for Download.", MsgBoxStyle.Exclamation)
      Lst.Enabled = True
      TV.Enabled = True
      Check_btnStart()
    End If
  End Sub

  Private Sub Browser_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles Browser.DocumentCompleted
    TryDetection()
  End Sub
  Sub TryDetection()
    ' Only acts on a fully loaded page, and only during a run, which is marked by Lst being
    ' disabled.
    If Browser.ReadyState = WebBrowserReadyState.Complete Then
      If Lst.Enabled = False Then
        Detected = False
        FileTempSize = ""
        ' Elements with a name are skipped; the others are matched by their value attribute, and a
        ' match is clicked and marks the page as progressing.
        For Each elm As HtmlElement In Browser.Document.All
          If elm.Name <> Nothing Then
            Continue For
          End If
          If elm.GetAttribute("value").IndexOf("REGULAR DOWNLOAD") > -1 Then
            elm.RaiseEvent("onclick")
            Statusbar.Text = "Detected 'REGULAR DOWNLOAD' button..."
            Detected = True
            elm.RaiseEvent("onclick")
          ElseIf elm.GetAttribute("value").IndexOf("Free") > -1 Then
            elm.RaiseEvent("onclick")
            Statusbar.Text = "Detected 'Free' button..."
            Detected = True
          End If
        Next
        Try
          ' A 'freebut' element whose markup contains class=disabled overrides the clicks above;
          ' when no such element exists, the null access lands in the Catch.
          If Browser.Document.GetElementById("freebut").InnerHtml.IndexOf("class=disabled") > 0 Then
            Detected = False
            Statusbar.Text = "Detected Disabled 'REGULAR DOWNLOAD' button..."
          End If
        Catch ex As Exception
          Statusbar.Text = "'REGULAR DOWNLOAD' button didn't Disabled..."
        End Try
        Dim ibegin As Integer
        Try
          ' The search starts at index 10, and the 18 characters of the marker are skipped: for
          ' "<span class=size>| 25 MB</span>", FileTempSize becomes " 25 MB".
          ibegin = Browser.Document.Body.InnerHtml.IndexOf("<span class=size>|", 10, StringComparison.CurrentCultureIgnoreCase)
          If ibegin > 0 Then
            Dim iende As Integer = Browser.Document.Body.InnerHtml.IndexOf("</span>", ibegin, StringComparison.CurrentCultureIgnoreCase)
            FileTempSize = Browser.Document.Body.InnerHtml.Substring(ibegin + 18, iende - ibegin - 18)
          End If
        Catch ex As Exception
        End Try
        Dim Doc As String = Browser.Document.Body.InnerHtml
        ' Finding the direct file link in the page is what actually starts a download; a link at
        ' index 0 is not taken.
        Dim iPos As Integer = Doc.IndexOf("http://hotfile.com/get/")
        If iPos < 0 Then
          iPos = Doc.IndexOf("http://hotfile.com/get/")
        End If
        If iPos > 0 Then
          Detected = True
          ' The link ends at the first double quote found from 10 characters past its start, so
          ' for ...get/a/b/f.zip" the URL is the text up to f.zip.
          URL = Doc.Substring(iPos, Doc.IndexOf(Chr(34), iPos + 10) - iPos)
          Lst.CheckedItems(0).SubItems(CColStatus).Text = "Downloading"
          ' The file name is the URL's last path segment, placed in the row's folder.
          Filepath = Lst.CheckedItems(0).SubItems(CColPath).Text() & "\" & System.IO.Path.GetFileName(URL)
          ' The first download starts Th; afterwards Th is finished or aborted and the download
          ' starts directly on this thread.
          Select Case Th.ThreadState()
            Case Threading.ThreadState.Unstarted
              Th.Start()
            Case Else
              DownLoadFileInBackground()
          End Select
        End If
        ' Without detection RefreshTimer keeps polling and refreshing the page; once a download
        ' starts, the polling stops.
        If Detected = False Then
          RefreshTimer.Enabled = True
        Else
          RefreshTimer.Enabled = False
        End If

      End If
    End If
  End Sub

  ''' <summary>
  ''' Any new navigation restarts the refresh countdown.
  ''' </summary>
  Private Sub Browser_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles Browser.Navigating
    WaitCount = 0
  End Sub

  Private Sub Browser_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Browser.StatusTextChanged
    Statusbar.Text = Browser.StatusText
  End Sub

  Private Sub RefreshTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
    ' While the page is loaded, each tick counts toward a reload; the status shows 60 minus the
    ' count, so it turns negative just before the reload.
    If Browser.ReadyState = WebBrowserReadyState.Complete Then
      WaitCount = WaitCount + 1
      Statusbar.Text = "Refresh Timeout: " & CStr(60 - WaitCount) & " Second(s)"
      ' After more than 60 ticks the page is reloaded fully, DelayTimer schedules a second
      ' detection attempt, and one attempt runs at once.
      If WaitCount > 60 Then
        WaitCount = 0
        Browser.Refresh(WebBrowserRefreshOption.Completely)
        DelayTimer.Enabled = True
        TryDetection()
      End If
      ' Only the first element whose value contains 'Free' is clicked, and only once per item,
      ' because isClickedOnFree stays True until StartNext.
      For Each elm As HtmlElement In Browser.Document.All
        If elm.GetAttribute("value").IndexOf("Free") > -1 Then
          If isClickedOnFree = False Then
            elm.RaiseEvent("onclick")
            isClickedOnFree = True
          End If
        End If
      Next
    End If
  End Sub

  Private Sub OnDownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
    ' The watchdog runs only while progress reads exactly 99; any other percentage stops it and
    ' clears its count.
    If e.ProgressPercentage = 99 AndAlso Percents99.Enabled = False Then
      Percents99.Enabled = True
    ElseIf e.ProgressPercentage <> 99 Then
      Percents99_Count = 0
      Percents99.Enabled = False
    End If
    ' Whole kilobytes, truncated: 1,536,000 bytes gives 1500 KB and 1,500 bytes gives 1 KB.
    Filesize = Fix(e.TotalBytesToReceive / 1024)
    Lst.CheckedItems(0).SubItems(CColStatus).Text = CStr(e.ProgressPercentage) & "%"
    Lst.CheckedItems(0).SubItems(CColFileSize).Text = FormatNumber(Filesize, 0) & " KB"
    Lst.CheckedItems(0).SubItems(CColDescription).Text = FormatNumber(Fix(e.BytesReceived / 1024), 0) & "/" & FormatNumber(Filesize, 0) & " KB Downloaded"
  End Sub
  Private Sub OnFileDownloadCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    ' A cancelled download leaves the row checked and calls StartNext only on success or error; a
    ' cancel here comes from AbortDownload, which ends the run itself.
    If e.Cancelled Then
      Lst.CheckedItems(0).SubItems(CColStatus).Text = "Canceled"
    ElseIf Not e.Error Is Nothing Then
      Lst.CheckedItems(0).SubItems(CColStatus).Text = "Error"
      Lst.CheckedItems(0).SubItems(CColDescription).Text = e.Error.Message
      ' Unchecking the row makes StartNext move on to the next checked one; Lst is disabled, so
      ' this check change is not saved to the store.
      Lst.CheckedItems(0).Checked = False
      StartNext()
    Else
      Try
        ' The handler is in the finished state here, and any exception from the cancel is ignored.
        Wc.CancelAsync()
      Catch ex As Exception
      End Try
      Dim item As Downloadings.Downloading = Downloadings.GetRecord(Lst.CheckedItems(0).Text)
      ' The finished row is found in the store by its URL; it is copied to Completeds with the
      ' finish time and then removed from Downloadings.
      If item.ID > 0 Then
        item.STime = Now
        Completeds.InsertNewURL(item)
        Downloadings.RemoveRecord(item.ID)
        Wc = Nothing
        ' Removing the finished row makes the next checked row CheckedItems(0) for StartNext.
        Lst.Items.RemoveAt(Lst.CheckedItems(0).Index)
        Dim tmp As String = TV.Nodes(0).Nodes("Downloading").Text
        ' For "Downloading (5)", the text after "(" is "5)", which becomes "5", and the node shows
        ' "Downloading (4)"; without a count, the current row count is used.
        If tmp.IndexOf(" (") > 0 Then
          tmp = tmp.Split("(")(1).Replace(")", "")
          TV.Nodes(0).Nodes("Downloading").Text = "Downloading (" & CInt(tmp) - 1 & ")"
        Else
          TV.Nodes(0).Nodes("Downloading").Text = "Downloading (" & Lst.Items.Count & ")"
        End If
        tmp = TV.Nodes(0).Nodes("Completed").Text
        If tmp.IndexOf(" (") > 0 Then
          tmp = tmp.Split("(")(1).Replace(")", "")
          TV.Nodes(0).Nodes("Completed").Text = "Completed (" & CInt(tmp) + 1 & ")"
        Else
          TV.Nodes(0).Nodes("Completed").Text = "Completed (" & Completeds.GetRecords.Length & ")"
        End If
        StartNext()
      Else
        ' Reached when the row's URL has no record in Downloadings; StartNext is not called on
        ' this path.
        Th.Abort()
      End If
    End If
  End Sub
  Sub DownLoadFileInBackground()
    ' On Th the work is handed to the window's thread, so that the WebClient raises its events there.
    If InvokeRequired Then
      Invoke(New MethodInvoker(AddressOf DownLoadFileInBackground))
      Return
    End If
    ' With no URL the row is marked failed and unchecked so the run moves on.
    If Not URL Is Nothing Then
      Wc = New WebClient()
      AddHandler Wc.DownloadProgressChanged, AddressOf OnDownloadProgressChanged
      AddHandler Wc.DownloadFileCompleted, AddressOf OnFileDownloadCompleted
      ' DownloadFileAsync returns at once. Progress and completion then arrive only through the
      ' WebClient events.
      Wc.DownloadFileAsync(New Uri(URL), Filepath)
      DisplayDownloadBaloon()
    Else
      Lst.CheckedItems(0).SubItems(CColStatus).Text = "Error"
      Lst.CheckedItems(0).SubItems(CColDescription).Text = "Can't detected the URL."
      Lst.CheckedItems(0).Checked = False
      StartNext()
    End If
  End Sub

  Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' A close is questioned only during a run; when idle the form closes without asking.
    If Lst.Enabled = False Then
      If MessagetoAbort() = MsgBoxResult.Ok Then
        AbortDownload()
        Check_btnStart()
        e.Cancel = False
        Application.ExitThread()
      Else
        e.Cancel = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Left to its finalizer, the tray icon would close its balloon after the window system is gone.
  ''' </summary>
  Private Sub FrmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    NotifyIcon.Dispose()
  End Sub

  Private Sub FrmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    ' Minimizing hides the window and starts the tray icon blinking; restoring shows the window
    ' and stops the blinking.
    If WindowState = FormWindowState.Minimized Then
      NotifyIcon.Icon = My.Resources.download_server
      NotifyTimer.Enabled = True
      Visible = False
    Else
      Visible = True
      NotifyTimer.Enabled = False
    End If
  End Sub

  Private Sub FrmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    TV.ExpandAll()
    TV.SelectedNode = TV.Nodes(0).Nodes(0)
    ' The first download is begun on Th, which hands its work to the window's thread, so the
    ' WebClient events of every download are raised there. The check is turned off all the same.
    Control.CheckForIllegalCrossThreadCalls = False
    NotifyIcon.Icon = My.Resources.download_server
  End Sub

  Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
    ImportLinkFile()
  End Sub

  Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
    Lst.Enabled = False
    TV.Enabled = False
    btnStop.Enabled = True
    btnStart.Enabled = False
    StartNext()
  End Sub

  Private Sub mnuImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click
    ImportLinkFile()
  End Sub

  Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
    Close()
  End Sub

  Private Sub TV_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TV.AfterSelect
    Cursor = Cursors.WaitCursor
    Loading = True
    FillLst()
    Check_btnDelete()
    Check_btnStart()
    Loading = False
    Cursor = Cursors.Default
  End Sub
  Sub FillLst()
    ' Rebuilds the list from the store matching the selected node; the selected node name also
    ' decides which store later check and delete actions use.
    Select Case TV.SelectedNode.Name
      Case "Downloading"
        Lst.Items.Clear()
        For Each url As Downloadings.Downloading In Downloadings.GetRecords
          Dim tmpitem As New ListViewItem
          tmpitem.Text() = url.URL
          tmpitem.SubItems.Add("Queued")
          tmpitem.SubItems.Add(url.Path)
          tmpitem.SubItems.Add(url.STime)
          tmpitem.SubItems.Add("?")
          tmpitem.SubItems.Add("")
          ' The stored check state is restored; TV_AfterSelect sets Loading during this, so the
          ' restored checks are not written back.
          tmpitem.Checked = url.Checked
          Lst.Items.Add(tmpitem)
        Next
      Case "Completed"
        Lst.Items.Clear()
        For Each url As Completeds.Completed In Completeds.GetRecords
          Dim tmpitem As New ListViewItem
          tmpitem.Text() = url.URL
          tmpitem.SubItems.Add("Completed")
          tmpitem.SubItems.Add(url.Path)
          tmpitem.SubItems.Add(url.STime)
          tmpitem.SubItems.Add("?")
          tmpitem.SubItems.Add("")
          tmpitem.Checked = url.Checked
          Lst.Items.Add(tmpitem)
        Next
      Case "Failed"
        Lst.Items.Clear()
        For Each url As Faileds.Failed In Faileds.GetRecords
          Dim tmpitem As New ListViewItem
          tmpitem.Text() = url.URL
          tmpitem.SubItems.Add("Faild")
          tmpitem.SubItems.Add(url.Path)
          tmpitem.SubItems.Add(url.STime)
          tmpitem.SubItems.Add("?")
          tmpitem.SubItems.Add("")
          tmpitem.Checked = url.Checked
          Lst.Items.Add(tmpitem)
        Next
    End Select
    UpdateTVCount()
  End Sub
  Sub Check_btnStart()
    ' Start needs at least one checked row in the Downloading view; Stop is disabled on both paths
    ' and enabled only by btnStart_Click.
    If Lst.CheckedItems.Count > 0 AndAlso TV.SelectedNode.Name = "Downloading" Then
      btnStart.Enabled = True
      btnStop.Enabled = False
    Else
      btnStart.Enabled = False
      btnStop.Enabled = False
    End If
  End Sub

  Private Sub Lst_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles Lst.ItemChecked
    ' Check changes are saved only when made by the user outside a run; changes made during
    ' loading or during a run stay on screen only.
    If Loading = False Then
      If Lst.Enabled = True Then
        Select Case TV.SelectedNode.Name
          Case "Downloading"
            Dim item As Downloadings.Downloading = Downloadings.GetRecord(e.Item.Text)
            item.Checked = e.Item.Checked
            Downloadings.UpdateURL(item)
            Check_btnStart()
          Case "Completed"
            Dim item As Completeds.Completed = Completeds.GetRecord(e.Item.Text)
            item.Checked = e.Item.Checked
            Completeds.UpdateURL(item)
          Case "Failed"
            Dim item As Faileds.Failed = Faileds.GetRecord(e.Item.Text)
            item.Checked = e.Item.Checked
            Faileds.UpdateURL(item)
        End Select
      End If
    End If
  End Sub
  Sub Check_btnDelete()
    If Lst.SelectedItems.Count > 0 Then
      btnDelete.Enabled = True
    Else
      btnDelete.Enabled = False
    End If
  End Sub
  ''' <summary>
  ''' A URL counts as valid only if a request to it gets a response; any exception, including an
  ''' empty or malformed string, returns False.
  ''' </summary>
  Function UrlIsValid(ByVal url As String) As Boolean
    Dim isValid As Boolean = False    'Declare variable

    'When invalid urls, the HTTP request will fail.
    If url.ToLower().StartsWith("www.") Then url = "http://" & url 'Prepend missing protocol

    'Try to connect
    Dim thisUrl As HttpWebRequest
    Dim resp As HttpWebResponse = Nothing
    Try
      thisUrl = DirectCast(HttpWebRequest.Create(url), HttpWebRequest)
      ' The request is synchronous, so each URL checked blocks the window until the server answers
      ' or the request fails.
      resp = DirectCast(thisUrl.GetResponse(), HttpWebResponse)
      isValid = True
    Catch ex As Exception
      isValid = False
    Finally
      If resp IsNot Nothing Then resp.Close()
    End Try
    Return isValid
  End Function

  Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
    ' The confirmation appears only when something is selected; with no selection the loop below
    ' does nothing.
    If Lst.SelectedItems.Count > 0 Then
      If MsgBox("Are you sure to remove Selected Link(s) from list?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) <> MsgBoxResult.Ok Then
        Exit Sub
      End If
    End If
    For Each url As ListViewItem In Lst.SelectedItems
      Dim tmp As Integer = 0
      Select Case TV.SelectedNode.Name
        Case "Downloading"
          Dim item As Downloadings.Downloading = Downloadings.GetRecord(url.Text)
          tmp = Downloadings.RemoveRecord(item.ID)
        Case "Completed"
          Dim item As Completeds.Completed = Completeds.GetRecord(url.Text)
          tmp = Completeds.RemoveRecord(item.ID)
        Case "Failed"
          Dim item As Faileds.Failed = Faileds.GetRecord(url.Text)
          tmp = Faileds.RemoveRecord(item.ID)
      End Select
      ' A row leaves the list only when the store reports a removed record.
      If tmp > 0 Then
        Lst.Items.RemoveAt(url.Index)
      End If
    Next
    UpdateTVCount()
  End Sub

  Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
    FrmSettings.ShowDialog()
  End Sub
  Sub ImportLinkFile()
    ' The last import folder and the save folder persist through the VB settings store; a folder
    ' that no longer exists falls back to the startup path.
    Dim lastDir As String = GetSetting(Application.ProductName, "Settings", "LastDir", Application.StartupPath)
    If Not Directory.Exists(lastDir) Then
      lastDir = Application.StartupPath
    End If
    OpenFileDialog.InitialDirectory = lastDir
    OpenFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
    OpenFileDialog.FileName = "Links.txt"
    If OpenFileDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
      Exit Sub
    End If
    Dim FilePath As String = OpenFileDialog.FileName
    If File.Exists(FilePath) Then
      Loading = True
      SaveSetting(Application.ProductName, "Settings", "LastDir", Path.GetDirectoryName(FilePath))
      Dim ToWhere As String = GetSetting(Application.ProductName, "Settings", "Saveto", Application.StartupPath)
      If Not Directory.Exists(ToWhere) Then
        ToWhere = Application.StartupPath()
      End If
      FolderBrowserDialog.SelectedPath = ToWhere
      FolderBrowserDialog.Description = "Save Downloaded Files to: "
      ' Cancelling the folder dialog keeps the saved or default folder rather than aborting the
      ' import.
      If FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
        ToWhere = FolderBrowserDialog.SelectedPath
        SaveSetting(Application.ProductName, "Settings", "Saveto", FolderBrowserDialog.SelectedPath)
      End If
      Dim inserted As Integer = 0
      ' Each line of the file is one URL; an unreachable line is added only if the user answers
      ' Yes.
      For Each url As String In File.ReadAllLines(FilePath, System.Text.Encoding.UTF8)
        If UrlIsValid(url) = False Then
          If MsgBox("The URL you entered is not a valid URL." & vbCrLf & "Do you want to add this URL to list anyway?" & vbCrLf & vbCrLf & url, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Continue For
          End If
        End If

        ' A URL already in any of the three stores is skipped with a message, so a URL is never
        ' queued twice.
        If Downloadings.GetRecord(url).ID > 0 Then
          MsgBox("URL Exist in Downloading Links: " & vbCrLf & vbCrLf & url, MsgBoxStyle.Exclamation)
          Continue For
        End If
        If Completeds.GetRecord(url).ID > 0 Then
          MsgBox("URL Exist in Completed Links: " & vbCrLf & vbCrLf & url, MsgBoxStyle.Exclamation)
          Continue For
        End If
        If Faileds.GetRecord(url).ID > 0 Then
          MsgBox("URL Exist in Faild Links: " & vbCrLf & vbCrLf & url, MsgBoxStyle.Exclamation)
          Continue For
        End If
        Dim newItem As New Downloadings.Downloading
        newItem.Checked = True
        newItem.STime = Now
        newItem.URL = url
        newItem.Path = ToWhere
        ' New rows are checked and queued in the list at once; the tree count is not updated here.
        If Downloadings.InsertNewURL(newItem) > 0 Then
          inserted = inserted + 1
          Dim tmpitem As New ListViewItem
          tmpitem.Text() = newItem.URL
          tmpitem.SubItems.Add("Queued")
          tmpitem.SubItems.Add(newItem.Path)
          tmpitem.SubItems.Add(newItem.STime)
          tmpitem.SubItems.Add("?")
          tmpitem.SubItems.Add("")
          tmpitem.Checked = True
          Lst.Items.Add(tmpitem)
        End If
      Next
      If inserted > 0 Then
        MsgBox(inserted & " Link(s) Added to Downloading Links Successfully.", MsgBoxStyle.Information)
      End If
      Loading = False
    End If
  End Sub

  Private Sub btnAddURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddURL.Click
    ' An EditID of 0 puts the shared dialog into add mode; mnuEdit sets a record ID for edit mode.
    FrmNewURL.EditID = 0
    FrmNewURL.btnAdd.Text = "&Add"
    If FrmNewURL.ShowDialog() = Windows.Forms.DialogResult.OK Then
      Dim tmp As New Downloadings.Downloading
      tmp.Checked = True
      tmp.STime = Now
      tmp.URL = FrmNewURL.txtURL.Text
      tmp.Path = FrmNewURL.txtSaveto.Text
      If Downloadings.InsertNewURL(tmp) > 0 Then
        Dim tmpitem As New ListViewItem
        tmpitem.Text() = tmp.URL
        tmpitem.SubItems.Add("Queued")
        tmpitem.SubItems.Add(tmp.Path)
        tmpitem.SubItems.Add(tmp.STime)
        tmpitem.SubItems.Add("?")
        tmpitem.SubItems.Add("")
        tmpitem.Checked = True
        Lst.Items.Add(tmpitem)
        ' The URL box is cleared because the dialog instance is reused, while the save folder is
        ' kept for the next add.
        FrmNewURL.txtURL.Text = ""
        UpdateTVCount()
      End If
    End If
  End Sub

  Private Sub Lst_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Lst.KeyUp
    If e.KeyData = Keys.Delete Then
      mnuDelete_Click(sender, e)
    End If
  End Sub

  Private Sub Lst_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lst.MouseDoubleClick
    ' Shows the double-clicked row's index in the window title.
    Text = Lst.SelectedItems(0).Index
  End Sub

  Private Sub Lst_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Lst.MouseUp
    If Lst.SelectedItems.Count <= 0 Then
      RMenu.Enabled = False
    Else
      RMenu.Enabled = True
    End If
  End Sub

  Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
    ' The record is looked up in Downloadings by the row's URL, and the list is rebuilt from the
    ' store after saving.
    Dim tmpitem As ListViewItem = Lst.Items(Lst.SelectedItems(0).Index)
    FrmNewURL.btnAdd.Text = "&Save"
    FrmNewURL.txtURL.Text = tmpitem.Text
    FrmNewURL.txtSaveto.Text = tmpitem.SubItems(CColPath).Text
    FrmNewURL.EditID = Downloadings.GetRecord(tmpitem.Text).ID
    If FrmNewURL.ShowDialog = Windows.Forms.DialogResult.OK Then
      Dim item As Downloadings.Downloading = Downloadings.GetRecord(FrmNewURL.EditID)
      item.URL = FrmNewURL.txtURL.Text
      item.Path = FrmNewURL.txtSaveto.Text
      Downloadings.UpdateURL(item)
      FillLst()
    End If
  End Sub

  Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
    If Lst.SelectedItems.Count <= 0 Then
      Exit Sub
    Else
      btnDelete_Click(sender, e)
    End If
  End Sub

  Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
    Dim tmpitem As ListViewItem = Lst.Items(Lst.SelectedItems(0).Index)
    Dim tmpstr As String = tmpitem.Text()
    Clipboard.SetText(tmpstr)
  End Sub

  Private Sub mnuOpenDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenDir.Click
    Dim tmpitem As ListViewItem = Lst.Items(Lst.SelectedItems(0).Index)
    Dim tmpstr As String = tmpitem.SubItems(CColPath).Text
    ' The folder path is quoted so that paths with spaces reach Explorer as one argument.
    Process.Start("Explorer", Chr(34) & tmpstr & Chr(34))
  End Sub

  Private Sub mnuExportAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportAll.Click
    ' Writes every URL in the current view, one per line, as UTF-8; an empty view shows no dialog.
    Dim StrB As New Text.StringBuilder
    For Each item As ListViewItem In Lst.Items
      StrB.AppendLine(item.Text())
    Next
    If StrB.Length > 0 Then
      Dim LastDir As String = GetSetting(Application.ProductName, "Settings", "ExportDir", Application.StartupPath)
      If Not Directory.Exists(LastDir) Then
        LastDir = Application.StartupPath
      End If
      SaveFileDialog.InitialDirectory = LastDir
      SaveFileDialog.OverwritePrompt = True
      SaveFileDialog.Filter = "Text File(*.txt)|*.txt"
      If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
        If Directory.Exists(Path.GetDirectoryName(SaveFileDialog.FileName)) Then
          File.WriteAllText(SaveFileDialog.FileName, StrB.ToString, System.Text.Encoding.UTF8)
          SaveSetting(Application.ProductName, "Settings", "ExportDir", Path.GetDirectoryName(SaveFileDialog.FileName))
        End If
      End If
    End If

  End Sub

  Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click
    mnuExportAll_Click(sender, e)
  End Sub

  Private Sub mnuCheckAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCheckAll.Click
    For Each item As ListViewItem In Lst.Items
      item.Checked = True
    Next
  End Sub
  Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
    For Each item As ListViewItem In Lst.Items
      item.Selected() = True
    Next
  End Sub
  Private Sub mnmEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnmEdit.Click
    If Lst.SelectedItems.Count > 0 Then
      mnuEdit_Click(sender, e)
    End If
  End Sub
  Private Sub mnmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnmDelete.Click
    If Lst.SelectedItems.Count > 0 Then
      mnuDelete_Click(sender, e)
    End If
  End Sub
  Private Sub mnmCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnmCopy.Click
    If Lst.SelectedItems.Count > 0 Then
      mnuCopy_Click(sender, e)
    End If
  End Sub

  Private Sub mnmCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnmCheckAll.Click
    mnuCheckAll_Click(sender, e)
  End Sub

  Private Sub mnmSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnmSelectAll.Click
    mnuSelectAll_Click(sender, e)
  End Sub
  Sub UpdateTVCount()
    ' The node text is rebuilt from the current row count, which the completion handler later
    ' parses back out of the parentheses.
    Select Case TV.SelectedNode.Name
      Case "Downloading"
        TV.SelectedNode.Text = "Downloading (" & Lst.Items.Count & ")"
      Case "Completed"
        TV.SelectedNode.Text = "Completed (" & Lst.Items.Count & ")"
      Case "Failed"
        TV.SelectedNode.Text = "Failed (" & Lst.Items.Count & ")"
    End Select
  End Sub

  Private Sub NotifyTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyTimer.Tick
    ' Alternates between two icons on each tick; the timer is stopped only on the download_server
    ' icon and only when no run is active.
    If Notify = 0 Then
      NotifyIcon.Icon = My.Resources.download_server
      Notify = 1
      If Lst.Enabled = True Then
        NotifyTimer.Enabled = False
      End If
    Else
      NotifyIcon.Icon = My.Resources.data_server
      Notify = 0
    End If
  End Sub

  Private Sub NotifyIcon_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon.MouseClick
    If WindowState = FormWindowState.Minimized Then
      Visible = True
      WindowState = FormWindowState.Normal
    End If
  End Sub

  Private Sub Lst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lst.SelectedIndexChanged
    Check_btnDelete()
  End Sub

  Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
    If MessagetoAbort() = MsgBoxResult.Ok Then
      AbortDownload()
      Check_btnStart()
    End If
  End Sub
  Function MessagetoAbort() As MsgBoxResult
    ' OK means stop; the caller aborts only on OK.
    Return MsgBox("Hotfile.com doesn't support resume for downloads. If you stop the process, download must be start from the begining on next try." & vbCrLf & "Are you sure to Stop the process?", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.OkCancel)
  End Function
  Sub AbortDownload()
    Try
      ' Wc may be Nothing when no download has started, so the exception is ignored.
      Wc.CancelAsync()
    Catch ex As Exception
    End Try
    ' Stops the detection thread; later downloads in this session start directly on the window's
    ' thread.
    Th.Abort()
    btnStop.Enabled = False
    RefreshTimer.Enabled = False
    Percents99.Enabled = False
    Lst.Enabled = True
    TV.Enabled = True
    ' The first checked row is marked stopped, which requires at least one checked row to remain.
    Lst.CheckedItems(0).SubItems(CColStatus).Text = "Stoped"
  End Sub
  Sub DisplayDownloadBaloon()
    NotifyIcon.BalloonTipIcon = ToolTipIcon.Info
    NotifyIcon.BalloonTipTitle = "New Download Started!"
    NotifyIcon.BalloonTipText = "URL: " & URL & vbCrLf & "Filesize: " & FileTempSize
    NotifyIcon.Icon = My.Resources.web_server
    ' The balloon stays for 5000 ms; the size text is empty when the page had no size span.
    NotifyIcon.ShowBalloonTip(5000)
  End Sub
  Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
    AboutBox.ShowDialog()
  End Sub

  Private Sub mnuGoWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoWebsite.Click
    Process.Start("http://www.Belmelin.example/Projects/HFAD")
  End Sub

  Private Sub mnmSavetoClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnmSavetoClipboard.Click
    ' Copies the current page's markup, which lets the detection strings be compared against a
    ' real page.
    Clipboard.SetText(Browser.Document.Body.InnerHtml)
  End Sub

  Private Sub mnmTryDetection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnmTryDetection.Click
    TryDetection()
  End Sub

  ''' <summary>
  ''' Runs one delayed detection after a full reload and then turns itself off until the next
  ''' reload.
  ''' </summary>
  Private Sub DelayTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelayTimer.Tick
    Statusbar.Text = "Complex Detecting..."
    TryDetection()
    DelayTimer.Enabled = False
  End Sub

  Private Sub Percents99_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Percents99.Tick
    ' After 300 ticks at 99 percent the download is aborted, and the row is moved to the end of
    ' the list and stays checked, so the restarted run begins with the next checked row.
    If Percents99_Count >= 300 Then
      Percents99_Count = 0
      AbortDownload()
      Lst.CheckedItems(0).SubItems(CColStatus).Text = "Retry on last"
      Dim item As ListViewItem = Lst.CheckedItems(0)
      Lst.Items.Remove(item)
      Lst.Items.Add(item)
      ' AbortDownload unlocked the list; Start locks it again for the next item.
      btnStart_Click(sender, e)
    ElseIf Lst.CheckedItems(0).SubItems(CColStatus).Text = "99%" Then
      Percents99_Count = Percents99_Count + 1
      Statusbar.Text = "Now 99% stayed for " & Percents99_Count & " Seconds of 300 Seconds"
    Else
      Percents99_Count = Percents99_Count + 1
      Statusbar.Text = "Now 99% Finished! Realy?!"
    End If

  End Sub
End Class
