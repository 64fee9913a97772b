''' <summary>
''' Runs the main form through Driver.Run on a new database for each test, seeding tables with
''' Downloadings, Completeds and Faileds before Show and then clicking buttons and menus. Checks
''' read the list view, the tree captions, the stored records and the message box texts that Driver
''' collects in order. Dialogs are filled in by app.Drive, which Driver invokes once a modal form
''' opens, and message boxes get app.Answer, so both must be set before the click that raises them.
''' Tests whose form starts an outside program put a script of that name first on PATH with
''' FakeProgram, then pump messages until its argument file appears.
''' </summary>
Public Class FrmMainTests
  ' A folder put first on PATH holding a program of that name that writes its arguments to a file.
  Private Shared Function FakeProgram(ByVal app As Driver, ByVal name As String) As String
    ' The script lives in the test's own folder, so its .args file exists only once the script has
    ' run during this test.
    Dim script As String = Path.Combine(app.Folder, name)
    ' The script writes all its arguments, joined by spaces, into the .args file; tests trim the
    ' newline that echo adds.
    File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$*"" > """ & script & ".args""" & vbLf)
    ' Shell waits for chmod to finish, so the script can run before the form tries to start it.
    Shell("chmod +x " & script, AppWinStyle.Hide, True)
    ' The folder goes in front with a colon separator, so this script comes before any same-named
    ' program; the change lasts for the rest of the process.
    Environment.SetEnvironmentVariable("PATH", app.Folder & ":" & Environment.GetEnvironmentVariable("PATH"))
    Return script & ".args"
  End Function

  ''' <summary>
  ''' The form reads the tables only when it loads, so the link is stored before Show; only
  ''' Downloading shows a count, as the other two are not listed yet.
  ''' </summary>
  <Fact>
  Public Sub StartShowsTheThreeListsWithDownloadingSelected()
    Driver.Run(Sub(app)
      Call New Downloadings().InsertNewURL(Driver.Link("http://hotfile.com/dl/1/a/one.zip.html"))
      Dim main As FrmMain = app.Show()
      Dim root As TreeNode = main.TV.Nodes(0)
      Assert.Equal("HotFile AutoDownloader", root.Text)
      Assert.Equal({"Downloading (1)", "Completed", "Failed"}, root.Nodes.Cast(Of TreeNode).Select(Function(node) node.Text))
      ' Show pumps until some node is selected, so by now the form has chosen Downloading by
      ' itself.
      Assert.Same(root.Nodes("Downloading"), main.TV.SelectedNode)
      Assert.Equal("http://hotfile.com/dl/1/a/one.zip.html", main.Lst.Items(0).Text)
      Assert.Equal("Queued", main.Lst.Items(0).SubItems(1).Text)
      ' Start is enabled because the one row is checked, which Driver.Link sets.
      Assert.True(main.btnStart.Enabled)
    End Sub)
  End Sub

  <Fact>
  Public Sub SelectingANodeListsItsTable()
    Driver.Run(Sub(app)
      Call New Downloadings().InsertNewURL(Driver.Link("http://hotfile.com/dl/1/a/queued.zip.html"))
      Call New Completeds().InsertNewURL(Driver.Link("http://hotfile.com/dl/2/b/done.zip.html"))
      Dim main As FrmMain = app.Show()
      ' The asserts follow without pumping, so selecting a node must refill the list and add the
      ' count to its caption at once.
      main.TV.SelectedNode = main.TV.Nodes(0).Nodes("Completed")
      Assert.Equal({"http://hotfile.com/dl/2/b/done.zip.html", "Completed"}, {main.Lst.Items(0).Text, main.Lst.Items(0).SubItems(1).Text})
      Assert.Equal("Completed (1)", main.TV.SelectedNode.Text)
      ' Start stays disabled on Completed even though its row is checked.
      Assert.False(main.btnStart.Enabled)
      main.TV.SelectedNode = main.TV.Nodes(0).Nodes("Failed")
      ' An empty table still gets a count, shown as (0), once its node is selected.
      Assert.Equal(0, main.Lst.Items.Count)
      Assert.Equal("Failed (0)", main.TV.SelectedNode.Text)
    End Sub)
  End Sub

  <Fact>
  Public Sub AddUrlStoresTheLinkQueuedAndChecked()
    Driver.Run(Sub(app)
      Dim main As FrmMain = app.Show()
      ' Yes answers every message box the dialog raises, including the one for a URL judged not
      ' valid.
      app.Answer = DialogResult.Yes
      ' The first click, with an empty box, must raise a message and keep the dialog open, so the
      ' second text is tried in the same dialog.
      app.Drive = Sub(form)
                    Dim dialog As FrmNewURL = CType(form, FrmNewURL)
                    dialog.txtURL.Text = ""
                    dialog.btnAdd.PerformClick()
                    dialog.txtURL.Text = "http://127.0.0.1:9/dl/new.zip.html"
                    dialog.btnAdd.PerformClick()
                  End Sub
      main.btnAddURL.PerformClick()
      Assert.Equal("Add a Hotfile.com Link in URLbox First", app.Messages(0))
      ' The loopback link is reported as not valid, yet answering Yes still stores it, as the next
      ' asserts show.
      Assert.StartsWith("The URL you entered is not a valid URL.", app.Messages(1))
      Dim row As ListViewItem = main.Lst.Items(0)
      Assert.Equal({"http://127.0.0.1:9/dl/new.zip.html", "Queued"}, {row.Text, row.SubItems(1).Text})
      Assert.True(row.Checked)
      Assert.Equal("Downloading (1)", main.TV.SelectedNode.Text)
      ' The record read back from the table confirms that the check mark was stored, not just
      ' shown in the list.
      Assert.True(New Downloadings().GetRecord("http://127.0.0.1:9/dl/new.zip.html").Checked)
    End Sub)
  End Sub

  <Fact>
  Public Sub ImportAddsNewLinksAndRefusesListedOnes()
    Driver.Run(Sub(app)
      ' Completed already holds done.html, so of the three lines in the file only two may be
      ' added.
      Call New Completeds().InsertNewURL(Driver.Link("http://127.0.0.1:9/done.html"))
      Dim links As String = Path.Combine(app.Folder, "links.txt")
      File.WriteAllLines(links, {"http://127.0.0.1:9/a.html", "http://127.0.0.1:9/done.html", "http://127.0.0.1:9/b.html"})
      Dim main As FrmMain = app.Show()
      app.Answer = DialogResult.Yes
      app.Drive = Sub(form)
                    ' The same Drive handles the file dialog and any form it opens: the name box,
                    ' found by its text Links.txt, exists only in the file dialog.
                    Dim name As ComboBox = Driver.Find(Of ComboBox)(form, "Links.txt")
                    If name IsNot Nothing Then name.Text = links
                    ' Open confirms the file dialog, and OK confirms any other form that this
                    ' handler is given.
                    Dim button As Button = If(Driver.Find(Of Button)(form, "Open"), Driver.Find(Of Button)(form, "OK"))
                    button.PerformClick()
                  End Sub
      main.btnImport.PerformClick()
      ' The refused link gets its own message naming the table it is in, and the count of added
      ' links comes last.
      Assert.Contains("URL Exist in Completed Links: " & vbCrLf & vbCrLf & "http://127.0.0.1:9/done.html", app.Messages)
      Assert.Equal("2 Link(s) Added to Downloading Links Successfully.", app.Messages.Last())
      ' ID order matches the order of the lines in the file, with done.html skipped.
      Assert.Equal({"http://127.0.0.1:9/a.html", "http://127.0.0.1:9/b.html"}, New Downloadings().GetRecords().Select(Function(record) record.URL))
      Assert.Equal(2, main.Lst.Items.Count)
    End Sub)
  End Sub

  <Fact>
  Public Sub EditStoresTheChangedLinkAndFolder()
    Driver.Run(Sub(app)
      Call New Downloadings().InsertNewURL(Driver.Link("http://127.0.0.1:9/old.html"))
      Dim main As FrmMain = app.Show()
      Dim opened As String = Nothing
      app.Answer = DialogResult.Yes
      app.Drive = Sub(form)
                    Dim dialog As FrmNewURL = CType(form, FrmNewURL)
                    ' opened records what the dialog was filled with, which shows that Edit loads
                    ' the selected row into it.
                    opened = dialog.txtURL.Text
                    dialog.txtURL.Text = "http://127.0.0.1:9/new.html"
                    ' Changing the folder as well as the URL checks that Path is written too;
                    ' Single would fail if Edit had inserted a second row.
                    dialog.txtSaveto.Text = app.Folder
                    dialog.btnAdd.PerformClick()
                  End Sub
      main.Lst.Items(0).Selected = True
      main.mnmEdit.PerformClick()
      Assert.Equal("http://127.0.0.1:9/old.html", opened)
      Dim record As Downloadings.Downloading = New Downloadings().GetRecords().Single()
      Assert.Equal({"http://127.0.0.1:9/new.html", app.Folder}, {record.URL, record.Path})
      Assert.Equal("http://127.0.0.1:9/new.html", main.Lst.Items(0).Text)
    End Sub)
  End Sub

  <Fact>
  Public Sub DeleteRemovesTheSelectedRowsFromListAndTable()
    Driver.Run(Sub(app)
      Call New Downloadings().InsertNewURL(Driver.Link("http://hotfile.com/dl/1/a/one.zip.html"))
      Call New Downloadings().InsertNewURL(Driver.Link("http://hotfile.com/dl/2/a/two.zip.html"))
      Dim main As FrmMain = app.Show()
      ' Only the first of two rows is selected, and Answer stays at its default, OK, which
      ' confirms the removal.
      main.Lst.Items(0).Selected = True
      main.btnDelete.PerformClick()
      Assert.Equal("Are you sure to remove Selected Link(s) from list?", app.Messages.Single())
      Assert.Equal("http://hotfile.com/dl/2/a/two.zip.html", main.Lst.Items.Cast(Of ListViewItem).Single().Text)
      Assert.Equal("http://hotfile.com/dl/2/a/two.zip.html", New Downloadings().GetRecords().Single().URL)
      ' After the delete the caption's count drops from 2 to 1.
      Assert.Equal("Downloading (1)", main.TV.SelectedNode.Text)
    End Sub)
  End Sub

  <Fact>
  Public Sub CheckMarksAreStored()
    Driver.Run(Sub(app)
      Call New Downloadings().InsertNewURL(Driver.Link("http://hotfile.com/dl/1/a/one.zip.html"))
      Dim main As FrmMain = app.Show()
      ' Unchecking is written to the table at once, without pumping, and disables Start because no
      ' checked row is left.
      main.Lst.Items(0).Checked = False
      Assert.False(New Downloadings().GetRecords().Single().Checked)
      Assert.False(main.btnStart.Enabled)
      ' Check All writes every row back as checked and enables Start again.
      main.mnmCheckAll.PerformClick()
      Assert.True(New Downloadings().GetRecords().Single().Checked)
      Assert.True(main.btnStart.Enabled)
    End Sub)
  End Sub

  <Fact>
  Public Sub SelectAllAndCopyUrl()
    Driver.Run(Sub(app)
      Call New Downloadings().InsertNewURL(Driver.Link("http://hotfile.com/dl/1/a/one.zip.html"))
      Call New Downloadings().InsertNewURL(Driver.Link("http://hotfile.com/dl/2/a/two.zip.html"))
      Dim main As FrmMain = app.Show()
      main.mnmSelectAll.PerformClick()
      Assert.Equal(2, main.Lst.SelectedItems.Count)
      ' With both rows selected, the clipboard holds only the first row's URL, as the equality
      ' with one link shows.
      main.mnmCopy.PerformClick()
      Assert.Equal("http://hotfile.com/dl/1/a/one.zip.html", Clipboard.GetText())
    End Sub)
  End Sub

  <Fact>
  Public Sub ExportWritesTheShownUrls()
    Driver.Run(Sub(app)
      Call New Downloadings().InsertNewURL(Driver.Link("http://hotfile.com/dl/1/a/one.zip.html"))
      Call New Downloadings().InsertNewURL(Driver.Link("http://hotfile.com/dl/2/a/two.zip.html"))
      Dim main As FrmMain = app.Show()
      Dim target As String = Path.Combine(app.Folder, "urls.txt")
      app.Drive = Sub(form)
                    ' The save dialog's name box is the combo box with empty text; Save writes one
                    ' URL per line in list order.
                    Driver.Find(Of ComboBox)(form, "").Text = target
                    Driver.Find(Of Button)(form, "Save").PerformClick()
                  End Sub
      main.mnuExport.PerformClick()
      Assert.Equal({"http://hotfile.com/dl/1/a/one.zip.html", "http://hotfile.com/dl/2/a/two.zip.html"}, File.ReadAllLines(target))
    End Sub)
  End Sub

  <Fact>
  Public Sub OpenDirectoryStartsExplorerWithTheRowsFolder()
    Driver.Run(Sub(app)
      Dim args As String = FakeProgram(app, "Explorer")
      Call New Downloadings().InsertNewURL(Driver.Link("http://hotfile.com/dl/1/a/one.zip.html"))
      Dim main As FrmMain = app.Show()
      main.Lst.Items(0).Selected = True
      ' The fake Explorer must receive the row's folder, which Driver.Link set to the temporary
      ' path.
      main.mnuOpenDir.PerformClick()
      ' The program is started outside the window's thread of messages, so the test pumps until
      ' the fake has written its file.
      Assert.True(app.Pump(Function() File.Exists(args)))
      Assert.Equal(Path.GetTempPath(), File.ReadAllText(args).Trim())
    End Sub)
  End Sub

  <Fact>
  Public Sub ARunThatEndsTakesTheChosenAction()
    Driver.Run(Sub(app)
      Dim args As String = FakeProgram(app, "ShutDown")
      ' This is the same default instance the main form uses, so its settings here decide what
      ' happens when the run ends.
      Dim settings As FrmSettings = HotFileAutoDownloader.My.MyProject.Forms.FrmSettings
      settings.Activate.Checked = True
      settings.BeepOnEvent.Checked = False
      settings.cmbProgram.Items.Add(".ShutDown")
      settings.cmbProgram.SelectedIndex = 0
      Dim main As FrmMain = app.Show()
      ' With no checked link the run ends at once: one message box, then ShutDown is run with -s
      ' -f -t 180.
      main.StartNext()
      Assert.True(app.Pump(Function() File.Exists(args)))
      Assert.Equal("-s -f -t 180", File.ReadAllText(args).Trim())
      Assert.Equal("There isn't any Item 'Checked' for Download.", app.Messages.Single())
      ' A text file opens in Notepad, whatever the case of its extension.
      Dim notepad As String = FakeProgram(app, "notepad.exe")
      Dim notes As String = Path.Combine(app.Folder, "notes.TXT")
      File.WriteAllText(notes, "")
      ' Items.Add returns the new index, so the file is added and selected in one step.
      settings.cmbProgram.SelectedIndex = settings.cmbProgram.Items.Add(notes)
      ' runProgram is called directly, with the notes file chosen instead of ShutDown.
      settings.runProgram()
      Assert.True(app.Pump(Function() File.Exists(notepad)))
      Assert.Equal(notes, File.ReadAllText(notepad).Trim())
    End Sub)
  End Sub

  <Fact>
  Public Sub ProductWebsiteGoesToTheBrowser()
    Driver.Run(Sub(app)
      Dim args As String = FakeProgram(app, "xdg-open")
      ' The menu's web address must reach the program named xdg-open, which the fake records.
      app.Show().mnuGoWebsite.PerformClick()
      Assert.True(app.Pump(Function() File.Exists(args)))
      Assert.Equal("http://www.Belmelin.example/Projects/HFAD", File.ReadAllText(args).Trim())
    End Sub)
  End Sub

  <Fact>
  Public Sub SettingsAskForAnActionAndKeepAddedProgramsOnce()
    Driver.Run(Sub(app)
      ' Deleting Programs.ini first leaves only the entry that this test adds.
      Dim ini As String = Path.Combine(Application.StartupPath, "Programs.ini")
      File.Delete(ini)
      Dim program As String = Path.Combine(app.Folder, "after.sh")
      Dim enabled As Boolean = False
      app.Drive = Sub(form)
                    Dim settings As FrmSettings = CType(form, FrmSettings)
                    settings.Activate.Checked = True
                    ' enabled is read after Activate is checked, to show that checking it enables
                    ' GroupBox1.
                    enabled = settings.GroupBox1.Enabled
                    ' OK with no program chosen raises the one message and leaves the dialog open,
                    ' so the calls below still act on it.
                    settings.btnOK.PerformClick()
                    ' The same program is added twice; both the list and the file must hold it
                    ' only once, after the three built-in actions.
                    settings.AddToProgramList(program)
                    settings.AddToProgramList(program)
                    ' Cancel closes the dialog, yet the program was already saved, as a new
                    ' FrmSettings reading the file shows.
                    settings.btnCancel.PerformClick()
                  End Sub
      app.Show().btnSettings.PerformClick()
      Assert.True(enabled)
      Assert.Equal("Please select a Program to Run on event", app.Messages.Single())
      Dim again As New FrmSettings
      again.Show()
      Assert.Equal({".ShutDown", ".LogOff", ".Restart", program}, again.cmbProgram.Items.Cast(Of String))
      again.Close()
      Assert.Equal(program & vbCrLf, File.ReadAllText(ini))
      File.Delete(ini)
    End Sub)
  End Sub
End Class
