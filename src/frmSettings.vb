''' <summary>
''' Lets the user choose a program or a system action to run on an event, which runProgram then
''' carries out. The combo box starts with three built-in actions followed by the entries of
''' Programs.ini in the startup folder, which the nested ProgramsList reads and appends to. Files
''' picked by browsing are added to both the box and the file. runProgram picks its action from the
''' selected entry's extension, and OK closes the form only once an entry is selected.
''' </summary>
Public Class FrmSettings
    Private Programs As New ProgramsList

    Public Sub runProgram()
        ' GetExtension treats a whole dot-led name such as .ShutDown as its extension, and
        ' lowercasing matches it to the cases below; the shutdown cases force apps closed after a
        ' 180-second delay.
        Dim ext As String = IO.Path.GetExtension(CStr(cmbProgram.SelectedItem))
        Select Case ext.ToLower()
            Case ".shutdown"
                If BeepOnEvent.Checked Then Console.Beep(800, 100)
                Process.Start("ShutDown", "-s -f -t 180")
            Case ".logoff"
                If BeepOnEvent.Checked Then Console.Beep(1400, 100)
                Process.Start("ShutDown", "-l -f -t 180")
            Case ".restart"
                If BeepOnEvent.Checked Then Console.Beep(1100, 100)
                Process.Start("ShutDown", "-r -f -t 180")
            Case ".txt"
                If BeepOnEvent.Checked Then Console.Beep(1800, 80)
                Shell("notepad.exe " & cmbProgram.SelectedItem, AppWinStyle.NormalFocus)
            Case Else
                If BeepOnEvent.Checked Then Console.Beep(1800, 80)
                Shell(CStr(cmbProgram.SelectedItem), AppWinStyle.NormalFocus)
        End Select
    End Sub

    Private Sub FrmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Filling only an empty list keeps a reopened form from duplicating entries. Records are
        ' split on Cr but written with CrLf, so lines a and b split into a, Lf b and a lone Lf;
        ' trimming and skipping blanks yields a and b.
        If cmbProgram.Items.Count <= 0 Then
            cmbProgram.Items.Add(".ShutDown")
            cmbProgram.Items.Add(".LogOff")
            cmbProgram.Items.Add(".Restart")
            Dim records() As String = Programs.GetRecords()
            Dim record As String
            For Each record In records
                If Len(record.Trim) > 0 Then
                    cmbProgram.Items.Add(record.Trim)
                End If
            Next
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        OFD.ShowDialog()
        If IO.File.Exists(OFD.FileName) Then
            AddToProgramList(OFD.FileName)
        End If
    End Sub

    Public Sub AddToProgramList(ByVal Filename As String)
        ' An exact match only selects the existing entry; otherwise the file is shown and
        ' persisted by Programs.Add, which skips names already in the file.
        If cmbProgram.Items.Contains(Filename) Then
            cmbProgram.Text = Filename
        Else
            cmbProgram.Items.Add(Filename)
            Programs.Add(Filename)
            cmbProgram.Text = Filename
        End If
    End Sub

    Private Sub Activate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Activate.CheckedChanged
        If Activate.Checked Then
            GroupBox1.Enabled = True
        Else
            GroupBox1.Enabled = False
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If cmbProgram.SelectedIndex < 0 Then
            MsgBox("Please select a Program to Run on event", MsgBoxStyle.Exclamation)
            cmbProgram.Focus()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Public Class ProgramsList
        Private Filename As String

        Public Sub New()
            Filename = Application.StartupPath & "\Programs.ini"
            ' Creating an empty file up front lets GetRecords read it without a missing-file
            ' error; the writer is closed at once to release the file.
            If Not IO.File.Exists(Filename) Then
                IO.File.CreateText(Filename).Close()
            End If
        End Sub

        Public Function GetRecords() As String()
            Dim content As String = IO.File.ReadAllText(Filename, System.Text.Encoding.UTF8)
            Return content.Split(ControlChars.Cr)
        End Function

        Public Sub Add(ByVal NewProgramName As String)
            ' The name is compared with each entry as Load reads it, so one contained in a longer
            ' entry is still written.
            For Each record As String In GetRecords()
                If record.Trim = NewProgramName Then Return
            Next
            IO.File.AppendAllText(Filename, NewProgramName & vbCrLf)
        End Sub
    End Class
End Class
