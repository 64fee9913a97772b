' Stand-in for the desktop's hand-over of a web address to its browser, which Mono's Process.Start
' lacks here (it finds xdg-open on PATH but never runs it, and throws "Cannot find the specified
' file"). Compiled into the program only off Windows, in place of the framework's Process, with only
' the calls that the program makes: a web address goes to xdg-open, anything else to the framework's
' Process.Start as it is.
Namespace Global.System.Diagnostics
  Public Class Process
    Private Shared ReadOnly Framework As Type = GetType(ProcessStartInfo).Assembly.GetType("System.Diagnostics.Process")

    Public Shared Function Start(ByVal fileName As String, Optional ByVal arguments As String = "") As Object
      If fileName.Contains("://") Then
        arguments = fileName
        fileName = "xdg-open"
      End If
      Return Framework.GetMethod("Start", New Type() {GetType(String), GetType(String)}).Invoke(Nothing, New Object() {fileName, arguments})
    End Function
  End Class
End Namespace
