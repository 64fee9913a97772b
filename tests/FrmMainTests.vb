Public Class FrmMainTests
  Private Shared Function Link(ByVal url As String, Optional ByVal checked As Boolean = True) As Downloadings.Downloading
    Return New Downloadings.Downloading With {.URL = url, .Path = Path.GetTempPath(), .Checked = checked}
  End Function

  <Fact>
  Public Sub StartShowsTheThreeListsWithDownloadingSelected()
    Using app As New Driver
      Call New Downloadings().InsertNewURL(Link("http://hotfile.com/dl/1/a/one.zip.html"))
      Dim main As FrmMain = app.Show()
      Dim root As TreeNode = main.TV.Nodes(0)
      Assert.Equal("HotFile AutoDownloader", root.Text)
      Assert.Equal({"Downloading (1)", "Completed", "Failed"}, root.Nodes.Cast(Of TreeNode).Select(Function(node) node.Text))
      Assert.Same(root.Nodes("Downloading"), main.TV.SelectedNode)
      Assert.Equal("http://hotfile.com/dl/1/a/one.zip.html", main.Lst.Items(0).Text)
      Assert.Equal("Queued", main.Lst.Items(0).SubItems(1).Text)
      Assert.True(main.btnStart.Enabled)
    End Using
  End Sub
End Class
