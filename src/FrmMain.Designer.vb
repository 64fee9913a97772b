<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("ListViewGroup", System.Windows.Forms.HorizontalAlignment.Left)
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
    Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Downloading", 1, 1)
    Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Completed", 2, 2)
    Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Failed", 3, 3)
    Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("HotFile AutoDownloader", 4, 4, New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3})
    Me.Browser = New System.Windows.Forms.WebBrowser()
    Me.StatusStrip = New System.Windows.Forms.StatusStrip()
    Me.Statusbar = New System.Windows.Forms.ToolStripStatusLabel()
    Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
    Me.Lst = New System.Windows.Forms.ListView()
    Me.colURL = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.colStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.colPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.colTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.colFileSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.colDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.RMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuOpenDir = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuExportAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuCheckAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
    Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
    Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
    Me.فایلToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
    Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnmEdit = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnmDelete = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnmCopy = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnmCheckAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnmSelectAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnmSavetoClipboard = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnmTryDetection = New System.Windows.Forms.ToolStripMenuItem()
    Me.راهنماToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuGoWebsite = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
    Me.btnImport = New System.Windows.Forms.ToolStripButton()
    Me.btnAddURL = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.btnStart = New System.Windows.Forms.ToolStripButton()
    Me.btnStop = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.btnDelete = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
    Me.btnSettings = New System.Windows.Forms.ToolStripButton()
    Me.TV = New System.Windows.Forms.TreeView()
    Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
    Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
    Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
    Me.NotifyTimer = New System.Windows.Forms.Timer(Me.components)
    Me.DelayTimer = New System.Windows.Forms.Timer(Me.components)
    Me.Percents99 = New System.Windows.Forms.Timer(Me.components)
    Me.StatusStrip.SuspendLayout()
    Me.RMenu.SuspendLayout()
    Me.MenuStrip1.SuspendLayout()
    Me.ToolStrip1.SuspendLayout()
    Me.SuspendLayout()
    '
    'Browser
    '
    Me.Browser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.Browser.Location = New System.Drawing.Point(182, 224)
    Me.Browser.MinimumSize = New System.Drawing.Size(20, 20)
    Me.Browser.Name = "Browser"
    Me.Browser.Size = New System.Drawing.Size(536, 208)
    Me.Browser.TabIndex = 1
    '
    'StatusStrip
    '
    Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Statusbar})
    Me.StatusStrip.Location = New System.Drawing.Point(0, 435)
    Me.StatusStrip.Name = "StatusStrip"
    Me.StatusStrip.Size = New System.Drawing.Size(722, 22)
    Me.StatusStrip.TabIndex = 3
    Me.StatusStrip.Text = "StatusStrip1"
    '
    'Statusbar
    '
    Me.Statusbar.Name = "Statusbar"
    Me.Statusbar.Size = New System.Drawing.Size(62, 17)
    Me.Statusbar.Text = "Welcome..."
    '
    'RefreshTimer
    '
    Me.RefreshTimer.Interval = 1000
    '
    'Lst
    '
    Me.Lst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Lst.CheckBoxes = True
    Me.Lst.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colURL, Me.colStatus, Me.colPath, Me.colTime, Me.colFileSize, Me.colDescription})
    Me.Lst.ContextMenuStrip = Me.RMenu
    Me.Lst.FullRowSelect = True
    Me.Lst.GridLines = True
    ListViewGroup1.Header = "ListViewGroup"
    ListViewGroup1.Name = "ListViewGroup1"
    Me.Lst.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1})
    Me.Lst.Location = New System.Drawing.Point(181, 62)
    Me.Lst.Name = "Lst"
    Me.Lst.ShowGroups = False
    Me.Lst.ShowItemToolTips = True
    Me.Lst.Size = New System.Drawing.Size(537, 159)
    Me.Lst.TabIndex = 5
    Me.Lst.UseCompatibleStateImageBehavior = False
    Me.Lst.View = System.Windows.Forms.View.Details
    '
    'colURL
    '
    Me.colURL.Text = "URL"
    Me.colURL.Width = 265
    '
    'colStatus
    '
    Me.colStatus.Text = "Status"
    Me.colStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.colStatus.Width = 97
    '
    'colPath
    '
    Me.colPath.Text = "Path"
    Me.colPath.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.colPath.Width = 70
    '
    'colTime
    '
    Me.colTime.Text = "Date/Time"
    Me.colTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.colTime.Width = 120
    '
    'colFileSize
    '
    Me.colFileSize.Text = "File Size"
    Me.colFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'colDescription
    '
    Me.colDescription.Text = "Description"
    Me.colDescription.Width = 120
    '
    'RMenu
    '
    Me.RMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit, Me.mnuDelete, Me.mnuCopy, Me.ToolStripMenuItem4, Me.mnuOpenDir, Me.mnuExportAll, Me.ToolStripMenuItem3, Me.mnuCheckAll, Me.mnuSelectAll})
    Me.RMenu.Name = "RMenu"
    Me.RMenu.Size = New System.Drawing.Size(156, 170)
    '
    'mnuEdit
    '
    Me.mnuEdit.Name = "mnuEdit"
    Me.mnuEdit.Size = New System.Drawing.Size(155, 22)
    Me.mnuEdit.Text = "&Edit"
    '
    'mnuDelete
    '
    Me.mnuDelete.Name = "mnuDelete"
    Me.mnuDelete.Size = New System.Drawing.Size(155, 22)
    Me.mnuDelete.Text = "&Delete"
    '
    'mnuCopy
    '
    Me.mnuCopy.Name = "mnuCopy"
    Me.mnuCopy.Size = New System.Drawing.Size(155, 22)
    Me.mnuCopy.Text = "&Copy URL"
    '
    'ToolStripMenuItem4
    '
    Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
    Me.ToolStripMenuItem4.Size = New System.Drawing.Size(152, 6)
    '
    'mnuOpenDir
    '
    Me.mnuOpenDir.Name = "mnuOpenDir"
    Me.mnuOpenDir.Size = New System.Drawing.Size(155, 22)
    Me.mnuOpenDir.Text = "&Open Directory"
    '
    'mnuExportAll
    '
    Me.mnuExportAll.Name = "mnuExportAll"
    Me.mnuExportAll.Size = New System.Drawing.Size(155, 22)
    Me.mnuExportAll.Text = "&Export All URL(s)"
    '
    'ToolStripMenuItem3
    '
    Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
    Me.ToolStripMenuItem3.Size = New System.Drawing.Size(152, 6)
    '
    'mnuCheckAll
    '
    Me.mnuCheckAll.Name = "mnuCheckAll"
    Me.mnuCheckAll.Size = New System.Drawing.Size(155, 22)
    Me.mnuCheckAll.Text = "C&heck All"
    '
    'mnuSelectAll
    '
    Me.mnuSelectAll.Name = "mnuSelectAll"
    Me.mnuSelectAll.Size = New System.Drawing.Size(155, 22)
    Me.mnuSelectAll.Text = "&Select All"
    '
    'OpenFileDialog
    '
    Me.OpenFileDialog.FileName = "OpenFileDialog"
    '
    'MenuStrip1
    '
    Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.فایلToolStripMenuItem, Me.EditToolStripMenuItem, Me.راهنماToolStripMenuItem})
    Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
    Me.MenuStrip1.Name = "MenuStrip1"
    Me.MenuStrip1.Size = New System.Drawing.Size(722, 24)
    Me.MenuStrip1.TabIndex = 11
    Me.MenuStrip1.Text = "MenuStrip1"
    '
    'فایلToolStripMenuItem
    '
    Me.فایلToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImport, Me.mnuExport, Me.ToolStripMenuItem1, Me.mnuClose})
    Me.فایلToolStripMenuItem.Name = "فایلToolStripMenuItem"
    Me.فایلToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
    Me.فایلToolStripMenuItem.Text = "&File"
    '
    'mnuImport
    '
    Me.mnuImport.Name = "mnuImport"
    Me.mnuImport.Size = New System.Drawing.Size(171, 22)
    Me.mnuImport.Text = "&Import links from file"
    '
    'mnuExport
    '
    Me.mnuExport.Name = "mnuExport"
    Me.mnuExport.Size = New System.Drawing.Size(171, 22)
    Me.mnuExport.Text = "E&xport All URL(s)"
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(168, 6)
    '
    'mnuClose
    '
    Me.mnuClose.Name = "mnuClose"
    Me.mnuClose.Size = New System.Drawing.Size(171, 22)
    Me.mnuClose.Text = "&Exit"
    '
    'EditToolStripMenuItem
    '
    Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnmEdit, Me.mnmDelete, Me.mnmCopy, Me.ToolStripMenuItem5, Me.mnmCheckAll, Me.mnmSelectAll, Me.ToolStripMenuItem6, Me.mnmSavetoClipboard, Me.mnmTryDetection})
    Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
    Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
    Me.EditToolStripMenuItem.Text = "&Edit"
    '
    'mnmEdit
    '
    Me.mnmEdit.Name = "mnmEdit"
    Me.mnmEdit.Size = New System.Drawing.Size(210, 22)
    Me.mnmEdit.Text = "&Edit"
    '
    'mnmDelete
    '
    Me.mnmDelete.Name = "mnmDelete"
    Me.mnmDelete.Size = New System.Drawing.Size(210, 22)
    Me.mnmDelete.Text = "&Delete"
    '
    'mnmCopy
    '
    Me.mnmCopy.Name = "mnmCopy"
    Me.mnmCopy.Size = New System.Drawing.Size(210, 22)
    Me.mnmCopy.Text = "&Copy URL"
    '
    'ToolStripMenuItem5
    '
    Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
    Me.ToolStripMenuItem5.Size = New System.Drawing.Size(207, 6)
    '
    'mnmCheckAll
    '
    Me.mnmCheckAll.Name = "mnmCheckAll"
    Me.mnmCheckAll.Size = New System.Drawing.Size(210, 22)
    Me.mnmCheckAll.Text = "C&heck All"
    '
    'mnmSelectAll
    '
    Me.mnmSelectAll.Name = "mnmSelectAll"
    Me.mnmSelectAll.Size = New System.Drawing.Size(210, 22)
    Me.mnmSelectAll.Text = "&Select All"
    '
    'ToolStripMenuItem6
    '
    Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
    Me.ToolStripMenuItem6.Size = New System.Drawing.Size(207, 6)
    '
    'mnmSavetoClipboard
    '
    Me.mnmSavetoClipboard.Name = "mnmSavetoClipboard"
    Me.mnmSavetoClipboard.Size = New System.Drawing.Size(210, 22)
    Me.mnmSavetoClipboard.Text = "Save Document to Clipboard"
    '
    'mnmTryDetection
    '
    Me.mnmTryDetection.Name = "mnmTryDetection"
    Me.mnmTryDetection.Size = New System.Drawing.Size(210, 22)
    Me.mnmTryDetection.Text = "TryDetection"
    '
    'راهنماToolStripMenuItem
    '
    Me.راهنماToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.ToolStripMenuItem2, Me.mnuGoWebsite})
    Me.راهنماToolStripMenuItem.Name = "راهنماToolStripMenuItem"
    Me.راهنماToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
    Me.راهنماToolStripMenuItem.Text = "&Help"
    '
    'AboutToolStripMenuItem
    '
    Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
    Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
    Me.AboutToolStripMenuItem.Text = "&About"
    '
    'ToolStripMenuItem2
    '
    Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
    Me.ToolStripMenuItem2.Size = New System.Drawing.Size(150, 6)
    '
    'mnuGoWebsite
    '
    Me.mnuGoWebsite.Name = "mnuGoWebsite"
    Me.mnuGoWebsite.Size = New System.Drawing.Size(153, 22)
    Me.mnuGoWebsite.Text = "Product &Website"
    '
    'ToolStrip1
    '
    Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnImport, Me.btnAddURL, Me.ToolStripSeparator1, Me.btnStart, Me.btnStop, Me.ToolStripSeparator2, Me.btnDelete, Me.ToolStripSeparator3, Me.btnSettings})
    Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.Size = New System.Drawing.Size(722, 35)
    Me.ToolStrip1.TabIndex = 12
    Me.ToolStrip1.Text = "ToolStrip1"
    '
    'btnImport
    '
    Me.btnImport.AutoSize = False
    Me.btnImport.Image = CType(resources.GetObject("btnImport.Image"), System.Drawing.Image)
    Me.btnImport.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btnImport.Name = "btnImport"
    Me.btnImport.Size = New System.Drawing.Size(80, 32)
    Me.btnImport.Text = "&Import"
    Me.btnImport.ToolTipText = "Import Links File"
    '
    'btnAddURL
    '
    Me.btnAddURL.AutoSize = False
    Me.btnAddURL.Image = CType(resources.GetObject("btnAddURL.Image"), System.Drawing.Image)
    Me.btnAddURL.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btnAddURL.Name = "btnAddURL"
    Me.btnAddURL.Size = New System.Drawing.Size(80, 32)
    Me.btnAddURL.Text = "&Add URL"
    Me.btnAddURL.ToolTipText = "Import Links File"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 35)
    '
    'btnStart
    '
    Me.btnStart.AutoSize = False
    Me.btnStart.Enabled = False
    Me.btnStart.Image = CType(resources.GetObject("btnStart.Image"), System.Drawing.Image)
    Me.btnStart.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.btnStart.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btnStart.Name = "btnStart"
    Me.btnStart.Size = New System.Drawing.Size(80, 32)
    Me.btnStart.Text = "&Start"
    Me.btnStart.ToolTipText = "Start Downloading"
    '
    'btnStop
    '
    Me.btnStop.AutoSize = False
    Me.btnStop.Enabled = False
    Me.btnStop.Image = CType(resources.GetObject("btnStop.Image"), System.Drawing.Image)
    Me.btnStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.btnStop.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btnStop.Name = "btnStop"
    Me.btnStop.Size = New System.Drawing.Size(80, 32)
    Me.btnStop.Text = "S&top"
    Me.btnStop.ToolTipText = "Stop Downloading"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 35)
    '
    'btnDelete
    '
    Me.btnDelete.AutoSize = False
    Me.btnDelete.Enabled = False
    Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
    Me.btnDelete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btnDelete.Name = "btnDelete"
    Me.btnDelete.Size = New System.Drawing.Size(80, 32)
    Me.btnDelete.Text = " &Delete"
    Me.btnDelete.ToolTipText = "Delete Selected Records"
    '
    'ToolStripSeparator3
    '
    Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
    Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 35)
    '
    'btnSettings
    '
    Me.btnSettings.AutoSize = False
    Me.btnSettings.Image = CType(resources.GetObject("btnSettings.Image"), System.Drawing.Image)
    Me.btnSettings.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btnSettings.Name = "btnSettings"
    Me.btnSettings.Size = New System.Drawing.Size(80, 32)
    Me.btnSettings.Text = "Settin&gs"
    '
    'TV
    '
    Me.TV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.TV.HideSelection = False
    Me.TV.ImageIndex = 0
    Me.TV.ImageList = Me.ImageList
    Me.TV.Indent = 19
    Me.TV.ItemHeight = 23
    Me.TV.Location = New System.Drawing.Point(2, 62)
    Me.TV.Name = "TV"
    TreeNode1.ImageIndex = 1
    TreeNode1.Name = "Downloading"
    TreeNode1.SelectedImageIndex = 1
    TreeNode1.Text = "Downloading"
    TreeNode2.ImageIndex = 2
    TreeNode2.Name = "Completed"
    TreeNode2.SelectedImageIndex = 2
    TreeNode2.Text = "Completed"
    TreeNode3.ImageIndex = 3
    TreeNode3.Name = "Failed"
    TreeNode3.SelectedImageIndex = 3
    TreeNode3.Text = "Failed"
    TreeNode4.ImageIndex = 4
    TreeNode4.Name = "Node0"
    TreeNode4.SelectedImageIndex = 4
    TreeNode4.Text = "HotFile AutoDownloader"
    Me.TV.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode4})
    Me.TV.SelectedImageIndex = 0
    Me.TV.Size = New System.Drawing.Size(177, 370)
    Me.TV.TabIndex = 13
    '
    'ImageList
    '
    Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
    Me.ImageList.Images.SetKeyName(0, "download_server.ico")
    Me.ImageList.Images.SetKeyName(1, "Folder1.png")
    Me.ImageList.Images.SetKeyName(2, "Folder.png")
    Me.ImageList.Images.SetKeyName(3, "News-Warn.png")
    Me.ImageList.Images.SetKeyName(4, "Disk-download.png")
    '
    'NotifyIcon
    '
    Me.NotifyIcon.Text = "HotFile AutoDownloader 1.0"
    Me.NotifyIcon.Visible = True
    '
    'NotifyTimer
    '
    Me.NotifyTimer.Interval = 1000
    '
    'DelayTimer
    '
    Me.DelayTimer.Interval = 10000
    '
    'Percents99
    '
    Me.Percents99.Interval = 1000
    '
    'FrmMain
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(722, 457)
    Me.Controls.Add(Me.TV)
    Me.Controls.Add(Me.ToolStrip1)
    Me.Controls.Add(Me.MenuStrip1)
    Me.Controls.Add(Me.Lst)
    Me.Controls.Add(Me.StatusStrip)
    Me.Controls.Add(Me.Browser)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "FrmMain"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "HotFile Auto Downloader 1.0"
    Me.StatusStrip.ResumeLayout(False)
    Me.StatusStrip.PerformLayout()
    Me.RMenu.ResumeLayout(False)
    Me.MenuStrip1.ResumeLayout(False)
    Me.MenuStrip1.PerformLayout()
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
    Friend WithEvents Browser As System.Windows.Forms.WebBrowser
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents Statusbar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents Lst As System.Windows.Forms.ListView
    Friend WithEvents colURL As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents فایلToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents راهنماToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGoWebsite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents btnStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents colTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAddURL As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExportAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenDir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCheckAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnmEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnmDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnmCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnmCheckAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents NotifyTimer As System.Windows.Forms.Timer
    Friend WithEvents colFileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnmSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnmSavetoClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnmTryDetection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelayTimer As System.Windows.Forms.Timer
    Friend WithEvents Percents99 As System.Windows.Forms.Timer

End Class
