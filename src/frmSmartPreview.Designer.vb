<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSmartPreview
    Inherits System.Windows.Forms.Form

    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Me.picPreview = New System.Windows.Forms.PictureBox
        Me.lblInfo = New System.Windows.Forms.Label
        Me.picPreview.Location = New System.Drawing.Point(12, 12)
        Me.picPreview.Size = New System.Drawing.Size(256, 256)
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.lblInfo.Location = New System.Drawing.Point(12, 276)
        Me.lblInfo.Size = New System.Drawing.Size(256, 48)
        Me.ClientSize = New System.Drawing.Size(280, 330)
        Me.Controls.Add(Me.picPreview)
        Me.Controls.Add(Me.lblInfo)
    End Sub

End Class
