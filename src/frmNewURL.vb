''' <summary>
''' Collects a download link and a save-to folder in a dialog whose DialogResult tells the caller
''' whether to add the link. For a new entry (EditID 0 or below), Load fills the folder from the
''' saved registry setting and Shown fills the link from the clipboard. A positive EditID leaves
''' both fields as the caller set them. Add accepts a link that passes FrmMain.UrlIsValid or that
''' the user confirms anyway, and the folder button stores each chosen folder back to the same
''' setting.
''' </summary>
Public Class FrmNewURL
    Public EditID As Integer = 0

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        ' An empty box is refused outright; a non-empty link that fails the check still closes
        ' with OK if the user answers Yes.
        If txtURL.Text.Length > 0 Then
            If FrmMain.UrlIsValid(txtURL.Text) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            ElseIf MsgBox("The URL you entered is not a valid URL." & vbCrLf & "Do you want to add this URL to list anyway?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                txtURL.Focus()
            End If
        Else
            MsgBox("Add a Hotfile.com Link in URLbox First", MsgBoxStyle.Information)
            txtURL.Focus()
        End If
    End Sub


    Private Sub FrmNewURL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If EditID > 0 Then Return
        Dim getSaveto = GetSetting(Application.ProductName, "Settings", "Saveto", Application.StartupPath)
        If Not IO.Directory.Exists(getSaveto) Then getSaveto = Application.StartupPath
        txtSaveto.Text = getSaveto
    End Sub

    Private Sub btnSaveto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveto.Click
        Dim getSaveto = GetSetting(Application.ProductName, "Settings", "Saveto", Application.StartupPath)
        If Not IO.Directory.Exists(getSaveto) Then getSaveto = Application.StartupPath
        FolderBrowserDialog.SelectedPath = getSaveto

        If FolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtSaveto.Text = FolderBrowserDialog.SelectedPath
            SaveSetting(Application.ProductName, "Settings", "Saveto", FolderBrowserDialog.SelectedPath)
        End If
    End Sub

    Private Function UrlIsValid(ByVal url As String) As Boolean
        If url.ToLower.StartsWith("www.") Then url = "http://" & url

        Dim webreq As Net.HttpWebRequest
        Dim webresp As Net.HttpWebResponse = Nothing

        Try
            webreq = DirectCast(Net.HttpWebRequest.Create(url), Net.HttpWebRequest)
            webresp = DirectCast(webreq.GetResponse, Net.HttpWebResponse)
            Return True

        Catch ex As Exception
            Return False

        Finally
            If Not webresp Is Nothing Then
                webresp.Close()
            End If
        End Try
    End Function

    Private Sub FrmNewURL_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' An edit keeps the link that it was opened with.
        If EditID > 0 Then Return
        Try
            Dim clipTxt As String = Clipboard.GetText()
            ' IndexOf must exceed 0, so the marker has to follow a scheme or other prefix: text
            ' with it at index 7 is taken, while text starting with it, or lacking it (-1), clears
            ' the box.
            If clipTxt.IndexOf("hotfile.com/") > 0 Then
                txtURL.Text = clipTxt
                txtURL.Focus()
                txtURL.SelectAll()
            Else
                txtURL.Text = ""
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
