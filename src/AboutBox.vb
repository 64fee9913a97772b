''' <summary>
''' Fills the window title and the labels with the assembly's title, product name, version and
''' description when the form loads.
''' </summary>
Public Class AboutBox
  Private Sub AboutBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Text = "About " & My.Application.Info.Title
    lblProduct.Text = My.Application.Info.ProductName
    lblVersion.Text = "Version " & My.Application.Info.Version.ToString
    lblDescription.Text = My.Application.Info.Description
  End Sub
End Class
