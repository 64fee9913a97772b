<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox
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

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.lblProduct = New System.Windows.Forms.Label()
    Me.lblVersion = New System.Windows.Forms.Label()
    Me.lblDescription = New System.Windows.Forms.Label()
    Me.btnOK = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'lblProduct
    '
    Me.lblProduct.Location = New System.Drawing.Point(12, 12)
    Me.lblProduct.Name = "lblProduct"
    Me.lblProduct.Size = New System.Drawing.Size(300, 17)
    '
    'lblVersion
    '
    Me.lblVersion.Location = New System.Drawing.Point(12, 34)
    Me.lblVersion.Name = "lblVersion"
    Me.lblVersion.Size = New System.Drawing.Size(300, 17)
    '
    'lblDescription
    '
    Me.lblDescription.Location = New System.Drawing.Point(12, 56)
    Me.lblDescription.Name = "lblDescription"
    Me.lblDescription.Size = New System.Drawing.Size(300, 34)
    '
    'btnOK
    '
    Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.btnOK.Location = New System.Drawing.Point(231, 96)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(81, 27)
    Me.btnOK.Text = "&OK"
    '
    'AboutBox
    '
    Me.AcceptButton = Me.btnOK
    Me.CancelButton = Me.btnOK
    Me.ClientSize = New System.Drawing.Size(324, 135)
    Me.Controls.Add(Me.lblProduct)
    Me.Controls.Add(Me.lblVersion)
    Me.Controls.Add(Me.lblDescription)
    Me.Controls.Add(Me.btnOK)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "AboutBox"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lblProduct As System.Windows.Forms.Label
  Friend WithEvents lblVersion As System.Windows.Forms.Label
  Friend WithEvents lblDescription As System.Windows.Forms.Label
  Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
