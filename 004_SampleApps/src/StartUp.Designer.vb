Partial Public Class StartUp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpRendering As System.Windows.Forms.GroupBox
    Friend WithEvents lnkMultipleRenderers As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSymbolCollections As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCustomRenderer As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkClassBreakRenderer As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkValueRenderer As System.Windows.Forms.LinkLabel
    Friend WithEvents grpGeometry As System.Windows.Forms.GroupBox
    Friend WithEvents lnkInformation As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkLabelValueRenderer As System.Windows.Forms.LinkLabel
    Friend WithEvents grpLayer As System.Windows.Forms.GroupBox
    Friend WithEvents lnkShapesFromTable As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkLayerDescription As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkLayerInformation As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSQLQuery As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkStreetMap As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkThresholds As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkImageLayer As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lnkGeoCoder As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkSimpleSample As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkZooming As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(StartUp))
        Me.grpRendering = New System.Windows.Forms.GroupBox()
        Me.lnkLabelValueRenderer = New System.Windows.Forms.LinkLabel()
        Me.lnkMultipleRenderers = New System.Windows.Forms.LinkLabel()
        Me.lnkSymbolCollections = New System.Windows.Forms.LinkLabel()
        Me.lnkCustomRenderer = New System.Windows.Forms.LinkLabel()
        Me.lnkClassBreakRenderer = New System.Windows.Forms.LinkLabel()
        Me.lnkValueRenderer = New System.Windows.Forms.LinkLabel()
        Me.grpGeometry = New System.Windows.Forms.GroupBox()
        Me.lnkInformation = New System.Windows.Forms.LinkLabel()
        Me.lnkSQLQuery = New System.Windows.Forms.LinkLabel()
        Me.lnkThresholds = New System.Windows.Forms.LinkLabel()
        Me.lnkStreetMap = New System.Windows.Forms.LinkLabel()
        Me.lnkGeoCoder = New System.Windows.Forms.LinkLabel()
        Me.lnkSimpleSample = New System.Windows.Forms.LinkLabel()
        Me.lnkZooming = New System.Windows.Forms.LinkLabel()
        Me.grpLayer = New System.Windows.Forms.GroupBox()
        Me.lnkImageLayer = New System.Windows.Forms.LinkLabel()
        Me.lnkShapesFromTable = New System.Windows.Forms.LinkLabel()
        Me.lnkLayerDescription = New System.Windows.Forms.LinkLabel()
        Me.lnkLayerInformation = New System.Windows.Forms.LinkLabel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.grpRendering.SuspendLayout()
        Me.grpGeometry.SuspendLayout()
        Me.grpLayer.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpRendering
        '
        Me.grpRendering.BackColor = System.Drawing.Color.WhiteSmoke
        Me.grpRendering.Controls.Add(Me.lnkLabelValueRenderer)
        Me.grpRendering.Controls.Add(Me.lnkMultipleRenderers)
        Me.grpRendering.Controls.Add(Me.lnkSymbolCollections)
        Me.grpRendering.Controls.Add(Me.lnkCustomRenderer)
        Me.grpRendering.Controls.Add(Me.lnkClassBreakRenderer)
        Me.grpRendering.Controls.Add(Me.lnkValueRenderer)
        Me.grpRendering.Location = New System.Drawing.Point(16, 88)
        Me.grpRendering.Name = "grpRendering"
        Me.grpRendering.Size = New System.Drawing.Size(208, 176)
        Me.grpRendering.TabIndex = 35
        Me.grpRendering.TabStop = False
        Me.grpRendering.Text = "Rendering"
        '
        'lnkLabelValueRenderer
        '
        Me.lnkLabelValueRenderer.Location = New System.Drawing.Point(8, 144)
        Me.lnkLabelValueRenderer.Name = "lnkLabelValueRenderer"
        Me.lnkLabelValueRenderer.Size = New System.Drawing.Size(128, 16)
        Me.lnkLabelValueRenderer.TabIndex = 40
        Me.lnkLabelValueRenderer.TabStop = True
        Me.lnkLabelValueRenderer.Text = "Label Value Renderer"
        '
        'lnkMultipleRenderers
        '
        Me.lnkMultipleRenderers.Location = New System.Drawing.Point(8, 120)
        Me.lnkMultipleRenderers.Name = "lnkMultipleRenderers"
        Me.lnkMultipleRenderers.Size = New System.Drawing.Size(128, 16)
        Me.lnkMultipleRenderers.TabIndex = 39
        Me.lnkMultipleRenderers.TabStop = True
        Me.lnkMultipleRenderers.Text = "Multiple Renderers"
        '
        'lnkSymbolCollections
        '
        Me.lnkSymbolCollections.Location = New System.Drawing.Point(8, 96)
        Me.lnkSymbolCollections.Name = "lnkSymbolCollections"
        Me.lnkSymbolCollections.Size = New System.Drawing.Size(128, 16)
        Me.lnkSymbolCollections.TabIndex = 38
        Me.lnkSymbolCollections.TabStop = True
        Me.lnkSymbolCollections.Text = "Symbol Collections"
        '
        'lnkCustomRenderer
        '
        Me.lnkCustomRenderer.Location = New System.Drawing.Point(8, 72)
        Me.lnkCustomRenderer.Name = "lnkCustomRenderer"
        Me.lnkCustomRenderer.Size = New System.Drawing.Size(128, 16)
        Me.lnkCustomRenderer.TabIndex = 37
        Me.lnkCustomRenderer.TabStop = True
        Me.lnkCustomRenderer.Text = "Custom Renderer"
        '
        'lnkClassBreakRenderer
        '
        Me.lnkClassBreakRenderer.Location = New System.Drawing.Point(8, 48)
        Me.lnkClassBreakRenderer.Name = "lnkClassBreakRenderer"
        Me.lnkClassBreakRenderer.Size = New System.Drawing.Size(128, 16)
        Me.lnkClassBreakRenderer.TabIndex = 36
        Me.lnkClassBreakRenderer.TabStop = True
        Me.lnkClassBreakRenderer.Text = "Class Break Renderer"
        '
        'lnkValueRenderer
        '
        Me.lnkValueRenderer.Location = New System.Drawing.Point(8, 24)
        Me.lnkValueRenderer.Name = "lnkValueRenderer"
        Me.lnkValueRenderer.Size = New System.Drawing.Size(128, 16)
        Me.lnkValueRenderer.TabIndex = 35
        Me.lnkValueRenderer.TabStop = True
        Me.lnkValueRenderer.Text = "Value Renderer"
        '
        'grpGeometry
        '
        Me.grpGeometry.BackColor = System.Drawing.Color.WhiteSmoke
        Me.grpGeometry.Controls.Add(Me.lnkInformation)
        Me.grpGeometry.Controls.Add(Me.lnkSQLQuery)
        Me.grpGeometry.Controls.Add(Me.lnkThresholds)
        Me.grpGeometry.Controls.Add(Me.lnkStreetMap)
        Me.grpGeometry.Controls.Add(Me.lnkGeoCoder)
        Me.grpGeometry.Controls.Add(Me.lnkSimpleSample)
        Me.grpGeometry.Controls.Add(Me.lnkZooming)
        Me.grpGeometry.Location = New System.Drawing.Point(232, 88)
        Me.grpGeometry.Name = "grpGeometry"
        Me.grpGeometry.Size = New System.Drawing.Size(208, 200)
        Me.grpGeometry.TabIndex = 36
        Me.grpGeometry.TabStop = False
        Me.grpGeometry.Text = "Misc"
        '
        'lnkInformation
        '
        Me.lnkInformation.Location = New System.Drawing.Point(8, 48)
        Me.lnkInformation.Name = "lnkInformation"
        Me.lnkInformation.Size = New System.Drawing.Size(104, 16)
        Me.lnkInformation.TabIndex = 38
        Me.lnkInformation.TabStop = True
        Me.lnkInformation.Text = "Information"
        '
        'lnkSQLQuery
        '
        Me.lnkSQLQuery.Location = New System.Drawing.Point(8, 24)
        Me.lnkSQLQuery.Name = "lnkSQLQuery"
        Me.lnkSQLQuery.Size = New System.Drawing.Size(120, 16)
        Me.lnkSQLQuery.TabIndex = 37
        Me.lnkSQLQuery.TabStop = True
        Me.lnkSQLQuery.Text = "SQL Query"
        '
        'lnkThresholds
        '
        Me.lnkThresholds.Location = New System.Drawing.Point(8, 72)
        Me.lnkThresholds.Name = "lnkThresholds"
        Me.lnkThresholds.Size = New System.Drawing.Size(104, 16)
        Me.lnkThresholds.TabIndex = 35
        Me.lnkThresholds.TabStop = True
        Me.lnkThresholds.Text = "Thresholds"
        '
        'lnkStreetMap
        '
        Me.lnkStreetMap.Location = New System.Drawing.Point(8, 96)
        Me.lnkStreetMap.Name = "lnkStreetMap"
        Me.lnkStreetMap.Size = New System.Drawing.Size(104, 16)
        Me.lnkStreetMap.TabIndex = 38
        Me.lnkStreetMap.TabStop = True
        Me.lnkStreetMap.Text = "Street Map"
        '
        'lnkGeoCoder
        '
        Me.lnkGeoCoder.Location = New System.Drawing.Point(8, 120)
        Me.lnkGeoCoder.Name = "lnkGeoCoder"
        Me.lnkGeoCoder.Size = New System.Drawing.Size(104, 16)
        Me.lnkGeoCoder.TabIndex = 47
        Me.lnkGeoCoder.TabStop = True
        Me.lnkGeoCoder.Text = "GeoCoder"
        '
        'lnkSimpleSample
        '
        Me.lnkSimpleSample.Location = New System.Drawing.Point(8, 144)
        Me.lnkSimpleSample.Name = "lnkSimpleSample"
        Me.lnkSimpleSample.Size = New System.Drawing.Size(104, 16)
        Me.lnkSimpleSample.TabIndex = 48
        Me.lnkSimpleSample.TabStop = True
        Me.lnkSimpleSample.Text = "Simple Sample"
        '
        'lnkZooming
        '
        Me.lnkZooming.Location = New System.Drawing.Point(8, 168)
        Me.lnkZooming.Name = "lnkZooming"
        Me.lnkZooming.Size = New System.Drawing.Size(104, 16)
        Me.lnkZooming.TabIndex = 49
        Me.lnkZooming.TabStop = True
        Me.lnkZooming.Text = "Zooming"
        '
        'grpLayer
        '
        Me.grpLayer.BackColor = System.Drawing.Color.WhiteSmoke
        Me.grpLayer.Controls.Add(Me.lnkImageLayer)
        Me.grpLayer.Controls.Add(Me.lnkShapesFromTable)
        Me.grpLayer.Controls.Add(Me.lnkLayerDescription)
        Me.grpLayer.Controls.Add(Me.lnkLayerInformation)
        Me.grpLayer.Location = New System.Drawing.Point(448, 88)
        Me.grpLayer.Name = "grpLayer"
        Me.grpLayer.Size = New System.Drawing.Size(208, 176)
        Me.grpLayer.TabIndex = 37
        Me.grpLayer.TabStop = False
        Me.grpLayer.Text = "Layer"
        '
        'lnkImageLayer
        '
        Me.lnkImageLayer.Location = New System.Drawing.Point(8, 96)
        Me.lnkImageLayer.Name = "lnkImageLayer"
        Me.lnkImageLayer.Size = New System.Drawing.Size(112, 16)
        Me.lnkImageLayer.TabIndex = 40
        Me.lnkImageLayer.TabStop = True
        Me.lnkImageLayer.Text = "Image Layer"
        '
        'lnkShapesFromTable
        '
        Me.lnkShapesFromTable.Location = New System.Drawing.Point(8, 72)
        Me.lnkShapesFromTable.Name = "lnkShapesFromTable"
        Me.lnkShapesFromTable.Size = New System.Drawing.Size(112, 16)
        Me.lnkShapesFromTable.TabIndex = 39
        Me.lnkShapesFromTable.TabStop = True
        Me.lnkShapesFromTable.Text = "Shapes From Table"
        '
        'lnkLayerDescription
        '
        Me.lnkLayerDescription.Location = New System.Drawing.Point(8, 48)
        Me.lnkLayerDescription.Name = "lnkLayerDescription"
        Me.lnkLayerDescription.Size = New System.Drawing.Size(112, 16)
        Me.lnkLayerDescription.TabIndex = 37
        Me.lnkLayerDescription.TabStop = True
        Me.lnkLayerDescription.Text = "Layer Description"
        '
        'lnkLayerInformation
        '
        Me.lnkLayerInformation.Location = New System.Drawing.Point(8, 24)
        Me.lnkLayerInformation.Name = "lnkLayerInformation"
        Me.lnkLayerInformation.Size = New System.Drawing.Size(112, 16)
        Me.lnkLayerInformation.TabIndex = 35
        Me.lnkLayerInformation.TabStop = True
        Me.lnkLayerInformation.Text = "Layer Information"
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdClose.Location = New System.Drawing.Point(576, 280)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 24)
        Me.cmdClose.TabIndex = 40
        Me.cmdClose.Text = "&Close"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(396, 57)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 41
        Me.PictureBox1.TabStop = False
        '
        'StartUp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(666, 312)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.grpLayer)
        Me.Controls.Add(Me.grpGeometry)
        Me.Controls.Add(Me.grpRendering)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "StartUp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sample Applications"
        Me.grpRendering.ResumeLayout(False)
        Me.grpGeometry.ResumeLayout(False)
        Me.grpLayer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
