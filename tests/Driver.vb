Imports System.Reflection
Imports HotFileAutoDownloader.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's main form as the program does, on a database of its own: shows it, pumps its
''' messages and answers each modal box that it opens, message boxes with Answer and the program's
''' own dialogs through Drive.
''' </summary>
Public Class Driver
  Implements IDisposable
  Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
  Public ReadOnly Messages As New List(Of String)
  Public Answer As DialogResult = DialogResult.OK
  Public Drive As Action(Of Form)
  Private Driven As New List(Of Form)
  Private WithEvents Closer As New Timer With {.Interval = 100}

  Public Sub New()
    Directory.CreateDirectory(Folder)
    AppDomain.CurrentDomain.SetData("DataDirectory", Folder)
    MyProject.Forms.FrmMain = Nothing
    MyProject.Forms.FrmSettings = Nothing
    Closer.Start()
  End Sub

  Public ReadOnly Property Main() As FrmMain
    Get
      Return MyProject.Forms.FrmMain
    End Get
  End Property

  Public Function Show() As FrmMain
    Main.Show()
    Pump(Function() Main.TV.SelectedNode IsNot Nothing)
    Return Main
  End Function

  Public Function Pump(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
    Dim until As Date = Now.AddSeconds(seconds)
    While Not done() AndAlso Now < until
      Application.DoEvents()
      Threading.Thread.Sleep(10)
    End While
    Return done()
  End Function

  Public Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal text As String) As T
    For Each child As Control In parent.Controls
      If TypeOf child Is T AndAlso child.Text.Replace("&", "") = text Then Return CType(child, T)
      Dim found As T = Find(Of T)(child, text)
      If found IsNot Nothing Then Return found
    Next
    Return Nothing
  End Function

  Private Sub Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
    Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(form) form.Modal)
    If top Is Nothing OrElse Driven.Contains(top) Then Return
    Driven.Add(top)
    Dim text As FieldInfo = top.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
    If text IsNot Nothing Then
      Messages.Add(CStr(text.GetValue(top)))
      top.DialogResult = Answer
    ElseIf Drive IsNot Nothing Then
      ' After this tick, so that the boxes that the dialog opens are answered by the next ones.
      top.BeginInvoke(Drive, top)
    End If
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Closer.Stop()
    MyProject.Forms.FrmMain = Nothing
    MyProject.Forms.FrmSettings = Nothing
  End Sub
End Class
