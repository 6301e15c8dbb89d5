<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZoomingApp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnZoom As System.Windows.Forms.Button
    Friend WithEvents txtZoomInPct As System.Windows.Forms.TextBox
    Friend WithEvents btnZoomOut As System.Windows.Forms.Button
    Friend WithEvents lblZoomInPct As System.Windows.Forms.Label
    Friend WithEvents lblZoomOutPct As System.Windows.Forms.Label
    Friend WithEvents txtZoomOut As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ZoomingApp))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnZoom = New System.Windows.Forms.Button
        Me.txtZoomInPct = New System.Windows.Forms.TextBox
        Me.btnZoomOut = New System.Windows.Forms.Button
        Me.lblZoomInPct = New System.Windows.Forms.Label
        Me.lblZoomOutPct = New System.Windows.Forms.Label
        Me.txtZoomOut = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(664, 504)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'btnZoom
        '
        Me.btnZoom.Location = New System.Drawing.Point(16, 560)
        Me.btnZoom.Name = "btnZoom"
        Me.btnZoom.Size = New System.Drawing.Size(152, 32)
        Me.btnZoom.TabIndex = 1
        Me.btnZoom.Text = "Zoom In"
        '
        'txtZoomInPct
        '
        Me.txtZoomInPct.Location = New System.Drawing.Point(136, 528)
        Me.txtZoomInPct.Name = "txtZoomInPct"
        Me.txtZoomInPct.Size = New System.Drawing.Size(32, 20)
        Me.txtZoomInPct.TabIndex = 2
        Me.txtZoomInPct.Text = "10"
        Me.txtZoomInPct.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnZoomOut
        '
        Me.btnZoomOut.Location = New System.Drawing.Point(456, 560)
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.Size = New System.Drawing.Size(152, 32)
        Me.btnZoomOut.TabIndex = 3
        Me.btnZoomOut.Text = "Zoom Out"
        '
        'lblZoomInPct
        '
        Me.lblZoomInPct.Location = New System.Drawing.Point(24, 528)
        Me.lblZoomInPct.Name = "lblZoomInPct"
        Me.lblZoomInPct.Size = New System.Drawing.Size(112, 16)
        Me.lblZoomInPct.TabIndex = 4
        Me.lblZoomInPct.Text = "Zoom In Percentage"
        '
        'lblZoomOutPct
        '
        Me.lblZoomOutPct.Location = New System.Drawing.Point(456, 528)
        Me.lblZoomOutPct.Name = "lblZoomOutPct"
        Me.lblZoomOutPct.Size = New System.Drawing.Size(120, 16)
        Me.lblZoomOutPct.TabIndex = 6
        Me.lblZoomOutPct.Text = "Zoom Out Percentage"
        '
        'txtZoomOut
        '
        Me.txtZoomOut.Location = New System.Drawing.Point(575, 523)
        Me.txtZoomOut.Name = "txtZoomOut"
        Me.txtZoomOut.Size = New System.Drawing.Size(32, 20)
        Me.txtZoomOut.TabIndex = 5
        Me.txtZoomOut.Text = "10"
        Me.txtZoomOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ZoomingApp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(680, 606)
        Me.Controls.Add(Me.lblZoomOutPct)
        Me.Controls.Add(Me.txtZoomOut)
        Me.Controls.Add(Me.lblZoomInPct)
        Me.Controls.Add(Me.btnZoomOut)
        Me.Controls.Add(Me.txtZoomInPct)
        Me.Controls.Add(Me.btnZoom)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ZoomingApp"
        Me.Text = "ZoomingApp"
        Me.ResumeLayout(False)

    End Sub

End Class
