' Stand-in for the browser engine behind the WebBrowser control, which Mono lacks (its WebBrowser
' never loads a page). Compiled into the program only off Windows, in place of the framework's
' WebBrowser, HtmlDocument and HtmlElement, with only the members that FrmMain calls. It loads a page
' over HTTP with WebClient, one navigation at a time, keeps every element of the page with its
' attributes, shows the page's text and runs no script: a click on an element inside a form loads
' the form's action.
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Global.System.Windows.Forms
  Public Class WebBrowser
    Inherits Control
    Public Event Navigating As WebBrowserNavigatingEventHandler
    Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler
    Public Event StatusTextChanged As EventHandler
    Private Loader As WebClient
    Private Url As Uri
    Private Doc As HtmlDocument
    Private State As WebBrowserReadyState = WebBrowserReadyState.Uninitialized
    Private Status As String = ""

    Public ReadOnly Property Document() As HtmlDocument
      Get
        Return Doc
      End Get
    End Property

    Public ReadOnly Property ReadyState() As WebBrowserReadyState
      Get
        Return State
      End Get
    End Property

    Public ReadOnly Property StatusText() As String
      Get
        Return Status
      End Get
    End Property

    Public Sub Navigate(ByVal urlString As String)
      Load(New Uri(urlString), True)
    End Sub

    ' As the real control does, a refresh raises neither Navigating nor DocumentCompleted.
    Public Overloads Sub Refresh(ByVal opt As WebBrowserRefreshOption)
      If Url IsNot Nothing Then Load(Url, False)
    End Sub

    Friend Sub Load(ByVal address As Uri, ByVal raiseEvents As Boolean)
      If InvokeRequired Then
        BeginInvoke(New Action(Of Uri, Boolean)(AddressOf Load), address, raiseEvents)
        Return
      End If
      ' A new navigation replaces one still loading.
      If Loader IsNot Nothing Then Loader.CancelAsync()
      Url = address
      State = WebBrowserReadyState.Loading
      If raiseEvents Then RaiseEvent Navigating(Me, New WebBrowserNavigatingEventArgs(address, ""))
      SetStatus("Opening " & address.ToString)
      Loader = New WebClient
      AddHandler Loader.DownloadStringCompleted, AddressOf Loaded
      Loader.DownloadStringAsync(address, raiseEvents)
    End Sub

    Private Sub Loaded(ByVal sender As Object, ByVal e As DownloadStringCompletedEventArgs)
      If sender IsNot Loader Then Return
      ' A page that fails to load completes with the error's text, as a browser shows an error page.
      If e.Error Is Nothing Then
        Doc = New HtmlDocument(Me, e.Result)
      Else
        Doc = New HtmlDocument(Me, e.Error.Message)
      End If
      State = WebBrowserReadyState.Complete
      Invalidate()
      SetStatus("Done")
      If CBool(e.UserState) Then RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(Url))
    End Sub

    Friend Function Resolve(ByVal address As String) As Uri
      Return New Uri(Url, address)
    End Function

    Private Sub SetStatus(ByVal text As String)
      Status = text
      RaiseEvent StatusTextChanged(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
      If Doc IsNot Nothing Then
        Dim text As String = Regex.Replace(Doc.Body.InnerHtml, "<[^>]*>", " ")
        TextRenderer.DrawText(e.Graphics, text, Font, ClientRectangle, ForeColor, TextFormatFlags.WordBreak)
      End If
    End Sub
  End Class

  Public Class HtmlDocument
    Public ReadOnly All As New List(Of HtmlElement)
    Public ReadOnly Body As HtmlElement

    Friend Sub New(ByVal browser As WebBrowser, ByVal html As String)
      Body = New HtmlElement(browser, html)
      Dim forms As New List(Of Integer())
      For Each tag As Match In Regex.Matches(html, "<([a-zA-Z]\w*)([^>]*)>")
        Dim name As String = tag.Groups(1).Value.ToLower
        Dim start As Integer = tag.Index + tag.Length
        Dim elm As New HtmlElement(browser, "")
        ' The element runs to its own end tag; one with none (such as input) holds nothing.
        Dim depth As Integer = 1
        For Each other As Match In New Regex("<(/?)" & name & "\b[^>]*>", RegexOptions.IgnoreCase).Matches(html, start)
          If other.Groups(1).Value = "/" Then depth = depth - 1 Else depth = depth + 1
          If depth = 0 Then
            elm.InnerHtml = html.Substring(start, other.Index - start)
            If name = "form" Then forms.Add(New Integer() {tag.Index, other.Index, All.Count})
            Exit For
          End If
        Next
        For Each attribute As Match In Regex.Matches(tag.Groups(2).Value, "([\w-]+)\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+))")
          elm.Attributes(attribute.Groups(1).Value.ToLower) = attribute.Groups(2).Value & attribute.Groups(3).Value & attribute.Groups(4).Value
        Next
        For Each form As Integer() In forms
          If tag.Index > form(0) AndAlso tag.Index < form(1) Then elm.Form = All(form(2))
        Next
        If name = "body" Then Body = elm
        All.Add(elm)
      Next
    End Sub

    Public Function GetElementById(ByVal id As String) As HtmlElement
      For Each elm As HtmlElement In All
        If elm.GetAttribute("id") = id Then Return elm
      Next
      Return Nothing
    End Function
  End Class

  Public Class HtmlElement
    Public InnerHtml As String
    Friend Attributes As New Dictionary(Of String, String)
    Friend Form As HtmlElement
    Private Browser As WebBrowser

    Friend Sub New(ByVal owner As WebBrowser, ByVal html As String)
      Browser = owner
      InnerHtml = html
    End Sub

    Public ReadOnly Property Name() As String
      Get
        Return GetAttribute("name")
      End Get
    End Property

    Public Function GetAttribute(ByVal attributeName As String) As String
      Dim value As String = ""
      If Attributes.TryGetValue(attributeName.ToLower, value) Then Return value
      Return ""
    End Function

    Public Function [RaiseEvent](ByVal eventName As String) As Object
      If eventName = "onclick" AndAlso Form IsNot Nothing Then Browser.Load(Browser.Resolve(Form.GetAttribute("action")), True)
      Return Nothing
    End Function
  End Class
End Namespace
