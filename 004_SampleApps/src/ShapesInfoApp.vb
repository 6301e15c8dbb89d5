' A Windows Forms map viewer that draws a Texas counties layer, overlays geometry shapes read from
' XML files, and shows measurements for the shape picked in a combo box. The form's Load handler
' builds the layer, fills mShapes and the shape list, and picks the starting units. It then draws
' once and clears mLoading before the first UpdateInfo. DrawMap renders mCurrentExtent through the
' map engine, and the AfterLayersDraw handler paints the shapes, their labels and the info labels.
' Mouse and toolbar handlers replace mCurrentExtent and redraw, with toolbar clicks choosing the
' mode that the next mouse press applies.
Imports MapSuite.Geometry
Imports MapSuite
Imports MapSuite.Layer
Imports MapSuite.Threshold
Imports System.Drawing
Imports System.IO

Public Class ShapesInfoApp

    ''' <summary>
    ''' Stays True until Load has selected the combo entries and drawn once. Until then the
    ''' selection-change handler and the draw handler skip UpdateInfo, which would otherwise index
    ''' an empty selection.
    ''' </summary>
    Private mLoading As Boolean = True
    ''' <summary>
    ''' Declared WithEvents so that mMapEngine_AfterLayersDraw can attach through a Handles clause.
    ''' </summary>
    Private WithEvents mMapEngine As New MapEngine
    ''' <summary>
    ''' The world rectangle on screen. Every navigation action replaces it and then calls DrawMap to
    ''' render the new value.
    ''' </summary>
    Private mCurrentExtent As RectangleR
    ''' <summary>
    ''' A VB Collection, so it is 1-based and keeps items in load order. Combo entry i pairs with
    ''' item i + 1.
    ''' </summary>
    Private mShapes As New Collection

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub ShapesInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'set up layers
        Dim counties As New Layer("..\sampledata\usa\texas\texascounties.shp")
        Dim threshold1 As New Threshold(4000, 0)
        Dim countiesRenderer As New SymbolRenderer(New AreaSymbol(New Pen(Color.Black, 1), New SolidBrush(Color.LightYellow)))
        threshold1.SymbolRenderers.Add(countiesRenderer)
        counties.ThresholdUnit = MapSuite.Geometry.ThresholdUnits.Meters
        counties.Thresholds.Add(threshold1)

        mMapEngine.Layers.Add(counties)

        'load shapes
        LoadShapes()

        ' UpdateInfo passes these indexes straight through as the unit arguments, so each list's
        ' item order must follow the unit enumeration's order.
        ComboBoxLengthUnits.SelectedIndex = 5
        ComboBoxAreaUnits.SelectedIndex = 7

        ' Needs at least one shape to have loaded. Setting index 0 on an empty list throws.
        ComboBoxShapes.SelectedIndex = 0

        'draw map
        mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)
        ' Drawing while mLoading is still True makes the draw handler skip UpdateInfo. The flag is
        ' cleared afterwards and UpdateInfo is then called directly.
        DrawMap()
        mLoading = False

        UpdateInfo()
    End Sub

    ''' <summary>
    ''' Sorts files by whether the file name contains a full geometry type name, for example
    ''' "MapSuite.Geometry.Polygon"; the first matching test wins. The object returned by
    ''' FromXMLFile on a fresh instance is what gets stored. Shape numbering follows the order in
    ''' which Directory.GetFiles returns the names, with the relative path resolved against the
    ''' working directory.
    ''' </summary>
    Private Sub LoadShapes()
        Dim files() As String = Directory.GetFiles("..\sampledata\xml")
        For Each filename As String In files
            If InStr(filename, GetType(MapSuite.Geometry.Polygon).ToString) <> 0 Then
                Dim aPolygon As New MapSuite.Geometry.Polygon
                mShapes.Add(aPolygon.FromXMLFile(filename))
            ElseIf InStr(filename, GetType(MapSuite.Geometry.StraightRectangle).ToString) <> 0 Then
                Dim aStraightRectangle As New MapSuite.Geometry.StraightRectangle
                mShapes.Add(aStraightRectangle.FromXMLFile(filename))
            ElseIf InStr(filename, GetType(MapSuite.Geometry.LineShape).ToString) <> 0 Then
                Dim aLineShape As New MapSuite.Geometry.LineShape
                mShapes.Add(aLineShape.FromXMLFile(filename))
            ElseIf InStr(filename, GetType(MapSuite.Geometry.PointShape).ToString) <> 0 Then
                Dim aPointShape As New MapSuite.Geometry.PointShape
                mShapes.Add(aPointShape.FromXMLFile(filename))
            ElseIf InStr(filename, GetType(MapSuite.Geometry.Ellipse).ToString) <> 0 Then
                Dim aEllipse As New MapSuite.Geometry.Ellipse
                mShapes.Add(aEllipse.FromXMLFile(filename))
            ElseIf InStr(filename, GetType(MapSuite.Geometry.MultiPoint).ToString) <> 0 Then
                Dim aMultiPoint As New MapSuite.Geometry.MultiPoint
                mShapes.Add(aMultiPoint.FromXMLFile(filename))
            ElseIf InStr(filename, GetType(MapSuite.Geometry.MultiLine).ToString) <> 0 Then
                Dim aMultiLine As New MapSuite.Geometry.MultiLine
                mShapes.Add(aMultiLine.FromXMLFile(filename))
            Else
                ' A file matching no type gets neither a collection item nor a combo entry, so the
                ' pairing between the two stays intact.
                Continue For
            End If
            ' One entry per loaded shape, numbered by the shapes count. UpdateInfo and the map
            ' labels both rely on entry i pairing with item i + 1.
            ComboBoxShapes.Items.Add("Shape " & mShapes.Count)
        Next
        ' This draw happens inside Load while mLoading is True, so UpdateInfo is not triggered
        ' from here.
        DrawMap()
    End Sub

    ''' <summary>
    ''' Fills the info labels for the selected shape, choosing a branch by base type. For example,
    ''' SelectedIndex 2 reads mShapes(3). Numbers are formatted to two decimals in the unit chosen
    ''' in the matching combo box.
    ''' </summary>
    Private Sub UpdateInfo()
        Dim shapeCentroid As MapSuite.Geometry.PointShape
        ' Area shapes report area, perimeter and a true centroid, and leave the length label
        ' blank.
        If TypeOf mShapes(ComboBoxShapes.SelectedIndex + 1) Is MapSuite.Geometry.BaseAreaShape Then
            lblArea1.Text = FormatNumber(CType(mShapes(ComboBoxShapes.SelectedIndex + 1), MapSuite.Geometry.BaseAreaShape).Area(MapSuite.Geometry.MapLengthUnits.DecimalDegrees, ComboBoxAreaUnits.SelectedIndex), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            lblPerimeter1.Text = FormatNumber(CType(mShapes(ComboBoxShapes.SelectedIndex + 1), MapSuite.Geometry.BaseAreaShape).Perimeter(MapSuite.Geometry.MapLengthUnits.DecimalDegrees, ComboBoxLengthUnits.SelectedIndex), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            lblLength1.Text = ""
            shapeCentroid = CType(mShapes(ComboBoxShapes.SelectedIndex + 1), MapSuite.Geometry.BaseAreaShape).Centroid(MapSuite.Geometry.MapLengthUnits.DecimalDegrees)
            Dim currentAreaShape As BaseAreaShape = CType(mShapes(ComboBoxShapes.SelectedIndex + 1), BaseAreaShape)
            ' The envelope's upper-left corner gives min X and max Y, and its lower-right corner
            ' gives max X and min Y, each converted to degrees-minutes-seconds text.
            lblMinX.Text = DecimalDegrees.DecimalDegreesToDMS(currentAreaShape.Envelope.UpperLeftPoint.X)
            lblMaxY.Text = DecimalDegrees.DecimalDegreesToDMS(currentAreaShape.Envelope.UpperLeftPoint.Y)
            lblMaxX.Text = DecimalDegrees.DecimalDegreesToDMS(currentAreaShape.Envelope.LowerRightPoint.X)
            lblMinY.Text = DecimalDegrees.DecimalDegreesToDMS(currentAreaShape.Envelope.LowerRightPoint.Y)
        ElseIf TypeOf mShapes(ComboBoxShapes.SelectedIndex + 1) Is MapSuite.Geometry.BaseLineShape Then
            lblArea1.Text = "0"
            lblPerimeter1.Text = "0"
            lblLength1.Text = FormatNumber(CType(mShapes(ComboBoxShapes.SelectedIndex + 1), MapSuite.Geometry.BaseLineShape).Length(MapSuite.Geometry.MapLengthUnits.DecimalDegrees, ComboBoxLengthUnits.SelectedIndex), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            shapeCentroid = CType(mShapes(ComboBoxShapes.SelectedIndex + 1), MapSuite.Geometry.BaseLineShape).Envelope.Center
            Dim currentLineShape As BaseLineShape = CType(mShapes(ComboBoxShapes.SelectedIndex + 1), BaseLineShape)
            lblMinX.Text = DecimalDegrees.DecimalDegreesToDMS(currentLineShape.Envelope.UpperLeftPoint.X)
            lblMaxY.Text = DecimalDegrees.DecimalDegreesToDMS(currentLineShape.Envelope.UpperLeftPoint.Y)
            lblMaxX.Text = DecimalDegrees.DecimalDegreesToDMS(currentLineShape.Envelope.LowerRightPoint.X)
            lblMinY.Text = DecimalDegrees.DecimalDegreesToDMS(currentLineShape.Envelope.LowerRightPoint.Y)
        ElseIf TypeOf mShapes(ComboBoxShapes.SelectedIndex + 1) Is MapSuite.Geometry.BasePointShape Then
            lblArea1.Text = "0"
            lblPerimeter1.Text = "0"
            lblLength1.Text = "0"
            ' A single point is its own location and has no extent, so the bounding labels are
            ' cleared.
            If TypeOf mShapes(ComboBoxShapes.SelectedIndex + 1) Is MapSuite.Geometry.PointShape Then
                shapeCentroid = CType(mShapes(ComboBoxShapes.SelectedIndex + 1), MapSuite.Geometry.PointShape)
                lblMinX.Text = ""
                lblMaxY.Text = ""
                lblMaxX.Text = ""
                lblMinY.Text = ""
            Else
                ' Any point-type shape that is not a PointShape is handled as a MultiPoint, whose
                ' location comes from its Centroid.
                Dim baseMultiPointShape As MultiPoint = CType(mShapes(ComboBoxShapes.SelectedIndex + 1), MultiPoint)
                shapeCentroid = baseMultiPointShape.Centroid
                lblMinX.Text = DecimalDegrees.DecimalDegreesToDMS(baseMultiPointShape.Envelope.UpperLeftPoint.X)
                lblMaxY.Text = DecimalDegrees.DecimalDegreesToDMS(baseMultiPointShape.Envelope.UpperLeftPoint.Y)
                lblMaxX.Text = DecimalDegrees.DecimalDegreesToDMS(baseMultiPointShape.Envelope.LowerRightPoint.X)
                lblMinY.Text = DecimalDegrees.DecimalDegreesToDMS(baseMultiPointShape.Envelope.LowerRightPoint.Y)
            End If
        End If
        ' Rebuilds a PointR from the chosen location so the same DMS formatter used for the mouse
        ' position can render it.
        lblLocation1.Text = MapSuite.Geometry.DecimalDegrees.DecimalDegreesToDMS(New MapSuite.Geometry.PointR(shapeCentroid.X, shapeCentroid.Y))
    End Sub

    ''' <summary>
    ''' One handler serves all three combo boxes, so changing the shape, the length unit or the area
    ''' unit recomputes every label.
    ''' </summary>
    Private Sub ComboBoxShapes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxShapes.SelectedIndexChanged, ComboBoxLengthUnits.SelectedIndexChanged, ComboBoxAreaUnits.SelectedIndexChanged
        If mLoading Then Exit Sub
        UpdateInfo()
    End Sub

    ''' <summary>
    ''' Paints all shapes first and labels them in a second pass, so no shape drawn later covers an
    ''' earlier label.
    ''' </summary>
    Private Sub mMapEngine_AfterLayersDraw(ByVal g As System.Drawing.Graphics) Handles mMapEngine.AfterLayersDraw
        If Not mLoading Then UpdateInfo()

        ' The counter advances for every item, including ones that get no label. This keeps "Shape
        ' n" equal to the collection position and the combo text.
        Dim ctr As Integer = 1
        For Each shape As MapSuite.Geometry.BaseShape In mShapes
            If TypeOf shape Is MapSuite.Geometry.BaseAreaShape Then
                mMapEngine.DrawShape(shape, New MapSuite.AreaSymbol(New Pen(Color.Brown, 3), New SolidBrush(Color.LightBlue)), g)
            ElseIf TypeOf shape Is MapSuite.Geometry.BaseLineShape Then
                mMapEngine.DrawShape(shape, New MapSuite.LineSymbol(New Pen(Color.Red, 4)), g)
            ElseIf TypeOf shape Is MapSuite.Geometry.BasePointShape Then
                mMapEngine.DrawShape(shape, New MapSuite.PointSymbol(MapSuite.PointStyleEnum.Circle, New Pen(Color.Black), New SolidBrush(Color.YellowGreen), 12), g)
            End If
        Next

        For Each shape As MapSuite.Geometry.BaseShape In mShapes
            If TypeOf shape Is MapSuite.Geometry.BaseAreaShape Then
                mMapEngine.DrawText("Shape " & ctr, New TextSymbol(New Font("Arial", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black)), CType(shape, MapSuite.Geometry.BaseAreaShape).Envelope.Center.X, CType(shape, MapSuite.Geometry.BaseAreaShape).Envelope.Center.Y, g)
            ElseIf TypeOf shape Is MapSuite.Geometry.BaseLineShape Then
                mMapEngine.DrawText("Shape " & ctr, New TextSymbol(New Font("Arial", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black)), CType(shape, MapSuite.Geometry.BaseLineShape).Envelope.Center.X, CType(shape, MapSuite.Geometry.BaseLineShape).Envelope.Center.Y, g)
            ElseIf TypeOf shape Is MapSuite.Geometry.PointShape Then
                ' A PointShape is labelled at its own coordinates, while a MultiPoint is labelled
                ' at its envelope centre.
                mMapEngine.DrawText("Shape " & ctr, New TextSymbol(New Font("Arial", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black)), CType(shape, MapSuite.Geometry.PointShape).X, CType(shape, MapSuite.Geometry.PointShape).Y, g)
            ElseIf TypeOf shape Is MapSuite.Geometry.MultiPoint Then
                mMapEngine.DrawText("Shape " & ctr, New TextSymbol(New Font("Arial", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black)), CType(shape, MapSuite.Geometry.MultiPoint).Envelope.Center.X, CType(shape, MapSuite.Geometry.MultiPoint).Envelope.Center.Y, g)
            End If
            ctr += 1
        Next
    End Sub

    ''' <summary>
    ''' Renders into a fresh bitmap the size of the picture box, then swaps it in.
    ''' </summary>
    Private Sub DrawMap()
        Dim mapBitmap As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim mapGraphics As Graphics = Graphics.FromImage(mapBitmap)
        mMapEngine.GetMap(mapGraphics, mCurrentExtent, mapBitmap.Width, mapBitmap.Height, MapSuite.Geometry.MapLengthUnits.Meters, 0)
        mapGraphics.Dispose()
        ' The previous image is disposed before it is replaced so its GDI resources are released
        ' rather than left for the finalizer.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = mapBitmap
    End Sub

#Region "Canvas mouse events"
    ''' <summary>
    ''' Shows the cursor position three ways: world point as DMS, raw world X/Y, and pixel X/Y.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim wPt As PointR = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        StatusBar1.Panels.Item(0).Text = MapSuite.Geometry.DecimalDegrees.DecimalDegreesToDMS(wPt)
        StatusBar1.Panels.Item(1).Text = "X: " & wPt.X & "  Y: " & wPt.Y
        StatusBar1.Panels.Item(2).Text = "X: " & e.X & "  Y: " & e.Y
    End Sub

    ''' <summary>
    ''' The pushed toolbar button decides what a click does, centred on the clicked pixel. The map
    ''' is redrawn even when no mode button is pushed.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        For Each b As System.Windows.Forms.ToolBarButton In ToolBar1.Buttons
            If b.Pushed = True Then
                Select Case b.Text
                    Case "ZI"
                        mCurrentExtent = mMapEngine.ZoomInToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                    Case "ZO"
                        mCurrentExtent = mMapEngine.ZoomOutToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                    Case "PAN"
                        mCurrentExtent = mMapEngine.CenterAt(mCurrentExtent, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                End Select
            End If
        Next
        DrawMap()
    End Sub

#End Region

#Region "ToolBar Stuff"
    ''' <summary>
    ''' ZI, ZO and PAN only latch their button, and the action happens on the next map mouse press.
    ''' FE and the four pan buttons change the extent and redraw at once.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        'Evaluate Which Button Is Clicked,And Wheather It's Down or UP ... 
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
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Left, 20, 0)
                DrawMap()
            Case "P Right"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Right, 20, 0)
                DrawMap()
            Case "P Up"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Up, 20, 0)
                DrawMap()
            Case "P Down"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Down, 20, 0)
                DrawMap()
        End Select
        'Determine Which Button Is Down And Pop Up The Rest ...
        For Each aButton As System.Windows.Forms.ToolBarButton In ToolBar1.Buttons
            ' Every button other than the clicked one is released, so at most one mode tool stays
            ' pushed at a time.
            If aButton IsNot e.Button Then
                aButton.Pushed = False
            End If
        Next
    End Sub


#End Region


End Class
