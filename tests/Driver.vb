Imports System.Reflection
Imports System.Threading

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
  Private WithEvents Closer As New Windows.Forms.Timer With {.Interval = 100}
  ' The folders that the program remembers with SaveSetting, put back when the test ends. Its name for
  ' itself is that of the test host on Windows and of its own assembly under Mono.
  Private ReadOnly Kept As New Dictionary(Of String, String(,))

  Private Sub New()
    For Each name As String In {Application.ProductName, GetType(FrmMain).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product}
      Kept(name) = GetAllSettings(name, "Settings")
    Next
    Directory.CreateDirectory(Folder)
    AppDomain.CurrentDomain.SetData("DataDirectory", Folder)
    HotFileAutoDownloader.My.MyProject.Forms.FrmMain = Nothing
    HotFileAutoDownloader.My.MyProject.Forms.FrmSettings = Nothing
    Closer.Start()
  End Sub

  ' The tests share one window thread, as Mono's WinForms hands events on to the first one it saw.
  Private Shared ReadOnly Work As New Concurrent.BlockingCollection(Of Action)
  Private Shared ReadOnly Window As Thread = StartWindowThread()

  Private Shared Function StartWindowThread() As Thread
    Dim worker As New Thread(Sub()
                               For Each item As Action In Work.GetConsumingEnumerable()
                                 item()
                               Next
                             End Sub)
    worker.IsBackground = True
    worker.SetApartmentState(ApartmentState.STA)
    worker.Start()
    Return worker
  End Function

  Public Shared Sub Run(ByVal test As Action(Of Driver))
    Dim failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
    Dim done As New ManualResetEventSlim
    Work.Add(Sub()
               Try
                 Using app As New Driver
                   test(app)
                 End Using
               Catch ex As Exception
                 failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
               End Try
               done.Set()
             End Sub)
    done.Wait()
    If failure IsNot Nothing Then failure.Throw()
  End Sub

  ' A checked link to be downloaded into the folder given, else the temporary folder.
  Public Shared Function Link(ByVal url As String, Optional ByVal folder As String = Nothing) As Downloadings.Downloading
    Return New Downloadings.Downloading With {.URL = url, .Path = If(folder, Path.GetTempPath()), .Checked = True}
  End Function

  Public ReadOnly Property Main() As FrmMain
    Get
      Return HotFileAutoDownloader.My.MyProject.Forms.FrmMain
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
      Thread.Sleep(10)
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
      ' The program opens its boxes on the window's thread; one opened on another is marked.
      Messages.Add(If(top.InvokeRequired, "Off the window's thread: ", "") & CStr(text.GetValue(top)))
      top.DialogResult = Answer
    ElseIf Drive IsNot Nothing Then
      ' After this tick, so that the boxes that the dialog opens are answered by the next ones.
      top.BeginInvoke(Drive, top)
    End If
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Closer.Stop()
    For Each name As String In Kept.Keys
      If GetAllSettings(name, "Settings") IsNot Nothing Then DeleteSetting(name, "Settings")
      Dim values As String(,) = Kept(name)
      If values IsNot Nothing Then
        For row As Integer = 0 To values.GetUpperBound(0)
          SaveSetting(name, "Settings", values(row, 0), values(row, 1))
        Next
      End If
    Next
  End Sub
End Class
