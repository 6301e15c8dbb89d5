' Shows Texas counties from a shapefile in a picture box and lets the user run SQL against the
' layer's attributes. Matching features are highlighted on the map and listed in a grid. One
' MapEngine holds a single layer, and mCurrentExtent is the shared view state. Loading, zooming,
' panning and full-extent actions replace that extent and then call DrawMap. Toolbar buttons latch
' a mode that mouse clicks on the map then apply.
Imports MapSuite
Imports MapSuite.Geometry

Partial Public Class SQLApp

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Private mMapEngine As New MapEngine
	''' <summary>
	''' World rectangle currently shown; navigation handlers overwrite it before DrawMap reads it.
	''' </summary>
	Dim mCurrentExtent As MapSuite.Geometry.RectangleR

	Private Sub SQLApp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Changing the index from none to 0 raises cmbQuery_SelectedIndexChanged, which fills
		' txtSQL with the first query.
		cmbQuery.SelectedIndex = 0
		Dim vLayer As New MapSuite.Layer("..\sampledata\usa\texas\texascounties.shp")
		Dim areaSymbol As SymbolRenderer

		Dim vThreshold As New Threshold(100000, 0)
		areaSymbol = New SymbolRenderer(New AreaSymbol(New Pen(Color.Black, 1), New SolidBrush(Color.LightYellow)))
		vThreshold.SymbolRenderers.Add(areaSymbol)
		vLayer.ThresholdUnit = MapSuite.Geometry.ThresholdUnits.FeetOrMeters
		vLayer.Thresholds.Add(vThreshold)
		mMapEngine.Layers.Add(vLayer)

		' Computed after the layer is added so the extent covers its features, sized to the
		' picture box.
		mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)

		' Features passed to Selects are drawn with this symbol instead of the yellow one.
		mMapEngine.Layers(0).SelectSymbols.Add(New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightPink)))
		DrawMap()

	End Sub

	Private Sub cmdExecute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExecute.Click
		Me.Cursor = Cursors.WaitCursor
		Try
			' The same SQL runs twice: this call returns records keyed by "RecID" to highlight,
			' and the overload with False supplies the grid. The map is redrawn first, so a
			' failure in the second query still leaves the highlighting.
			mMapEngine.Layers(0).Selects(mMapEngine.Layers(0).SQLQuery(txtSQL.Text, "RecID"))
			DrawMap()
			DataGrid1.DataSource = mMapEngine.Layers(0).SQLQuery(txtSQL.Text, False, "RecID")
			Me.Cursor = Cursors.Default
		Catch vException As Exception
			MsgBox(vException.Message)
		Finally
			' Runs on both paths, so an exception from the query never leaves the wait cursor
			' showing.
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub cmbQuery_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbQuery.SelectedIndexChanged
		Select Case cmbQuery.SelectedIndex
			Case 0
				txtSQL.Text = "Select * from texascounties"
			Case 1
				txtSQL.Text = "Select * from texascounties where pop2001 > 100000 and pop2001 < 500000"
			Case 2
				txtSQL.Text = "Select * from texascounties where AVG_SALE97 > 1000"
			Case 3
				txtSQL.Text = "Select * from texascounties where name ='King'"

		End Select
	End Sub

	Private Sub DrawMap()
		Dim vImage As New System.Drawing.Bitmap(PictureBox1.Width, PictureBox1.Height)
		Dim vGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(vImage)

		' The extent is read as decimal degrees, matching the DMS conversion in the status bar.
		mMapEngine.GetMap(vGraphics, mCurrentExtent, vImage.Width, vImage.Height, MapSuite.Geometry.MapLengthUnits.DecimalDegrees, 0)
		vGraphics.Dispose()
		' Each redraw allocates a new bitmap, so the previous one is released here.
		If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
		PictureBox1.Image = vImage
	End Sub

	Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
		Dim vPoint As PointR
		' Status panels show the cursor as degrees-minutes-seconds, as world X/Y, and as raw
		' pixels.
		vPoint = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
		StatusBar1.Panels(0).Text = DecimalDegrees.DecimalDegreesToDMS(vPoint)
		StatusBar1.Panels(1).Text = "X: " & vPoint.X & "  Y: " & vPoint.Y
		StatusBar1.Panels(2).Text = "X: " & e.X & "  Y: " & e.Y
	End Sub

	Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
		' Applies whichever mode button is pushed; if none is, the extent is unchanged and the map
		' is only redrawn.
		For Each vToolBarButton As ToolBarButton In ToolBar1.Buttons
			If vToolBarButton.Pushed = True Then
				If vToolBarButton.Text = "ZI" Then
					mCurrentExtent = mMapEngine.ZoomInToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
				ElseIf vToolBarButton.Text = "ZO" Then
					mCurrentExtent = mMapEngine.ZoomOutToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
				ElseIf vToolBarButton.Text = "PAN" Then
					mCurrentExtent = mMapEngine.CenterAt(mCurrentExtent, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
				End If
			End If
		Next
		DrawMap()

	End Sub

	Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
		' ZI, ZO and PAN only latch a mode for the next map click; FE and the P buttons change the
		' view immediately.
		Select Case e.Button.Text

			Case "ZI"

				e.Button.Pushed = True
			Case "ZO"
				e.Button.Pushed = True
			Case "PAN"
				e.Button.Pushed = True

			Case "FE"

				mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)
				DrawMap()
			Case "P Left"
				mCurrentExtent = mMapEngine.Pan(mCurrentExtent, MapSuite.PanDirection.Left, 20, 0)
				DrawMap()
			Case "P Right"
				mCurrentExtent = mMapEngine.Pan(mCurrentExtent, MapSuite.PanDirection.Right, 20, 0)
				DrawMap()
			Case "P Up"
				mCurrentExtent = mMapEngine.Pan(mCurrentExtent, MapSuite.PanDirection.Up, 20, 0)
				DrawMap()
			Case "P Down"
				mCurrentExtent = mMapEngine.Pan(mCurrentExtent, MapSuite.PanDirection.Down, 20, 0)
				DrawMap()
		End Select
		' Every other button is released, so at most one mode stays active; FE and pan clicks
		' clear any mode.
		For Each vToolBarButton As ToolBarButton In ToolBar1.Buttons
			If vToolBarButton Is e.Button Then
			Else
				vToolBarButton.Pushed = False
			End If
		Next
	End Sub

End Class
