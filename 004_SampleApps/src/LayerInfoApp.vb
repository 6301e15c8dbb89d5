' Shows a Texas counties shapefile in a Windows Forms window and lists its records in a grid. The
' form draws the map through a MapEngine into a bitmap in PictureBox1. The mCurrentExtent field is
' the shared state: toolbar buttons, clicks on the map and grid row changes each set it, then call
' DrawMap to render it. Choosing a grid row selects that record on the layer and zooms to it.
' Selected shapes get two select symbols, the second filled by the CustomDraw handler. Moving the
' mouse reports world and pixel coordinates in the status bar.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports MapSuite.Geometry
Imports MapSuite

Public Class LayerInfoApp

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' WithEvents lets mCustomAreaSymbol_CustomDraw handle this symbol's CustomDraw event once Load
    ''' adds the symbol to the layer's select symbols.
    ''' </summary>
    Private WithEvents mCustomAreaSymbol As New AreaSymbol(StyleType.Custom)
    Private mMapEngine As New MapEngine
    Private mCurrentExtent As RectangleR

    Private Sub LayerInfoApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mTexaslayer As New Layer("..\sampledata\usa\texas\texascounties.shp")
        Dim mTexasLayerThreshold As New Threshold(4000.0, 0)
        Dim mTexasLayerThresholdRenderer As New SymbolRenderer(New AreaSymbol(New Pen(Color.Black, 1.0F), New SolidBrush(Color.LightYellow)))
        mTexasLayerThreshold.SymbolRenderers.Add(mTexasLayerThresholdRenderer)
        mTexaslayer.ThresholdUnit = MapSuite.Geometry.ThresholdUnits.DistanceBetweenFirstTwoVertices
        mTexaslayer.Thresholds.Add(mTexasLayerThreshold)

        mMapEngine.Layers.Add(mTexaslayer)

        ' The extent is taken only after the layer is added, so the full extent covers it, fitted
        ' to the current picture box size.
        mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)
        ' Clears the existing select symbols first, so the selection uses exactly the black fill
        ' and the custom gradient symbol.
        mTexaslayer.SelectSymbols.Clear()
        mTexaslayer.SelectSymbols.Add(New AreaSymbol(New Pen(Color.Black, 0), New SolidBrush(Color.Black)))
        mTexaslayer.SelectSymbols.Add(mCustomAreaSymbol)

        DrawMap()

        ' The row-change handler reads the second-to-last column of this table as the record id to
        ' select, so the query's column layout must keep that id there.
        DataGrid1.DataSource = mMapEngine.Layers(0).SQLQuery("Select * from " + mMapEngine.Layers(0).ShapeName + " order by name", True, "RecID")

    End Sub

    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        ' Selects takes an array, so the one chosen record id is wrapped in a one-element array.
        Dim mToList(0) As Integer
        mToList(0) = CInt(DataGrid1.Item(DataGrid1.CurrentRowIndex, CType(DataGrid1.DataSource, DataTable).Columns.Count - 2))
        mMapEngine.Layers(0).Selects(mToList)
        ' Reads back the first selected record's shape, and its envelope becomes the new view.
        Dim mSelectedPolygon As Geometry.Polygon = mMapEngine.Layers(0).GetShape(mMapEngine.Layers(0).GetSelected()(0))
        Dim mDestinationRectangleR As RectangleR = mSelectedPolygon.Envelope.ToRectangleR
        mDestinationRectangleR.ScaleUp(200)
        mCurrentExtent = mDestinationRectangleR
        DrawMap()
    End Sub


    ''' <summary>
    ''' Shifts every point by -3 in X and Y and finds the bounding box of all rings. It then fills
    ''' each ring with a pink-to-green gradient across that box. Here left and top keep the largest
    ''' X and Y, and right and bottom keep the smallest. For example, points (10,20) and (50,60)
    ''' shift to (7,17) and (47,57), which gives a rectangle at (7,17) with width 40 and height 40.
    ''' </summary>
    Private Sub mCustomAreaSymbol_CustomDraw(ByVal g As System.Drawing.Graphics, ByVal PointFArray As System.Collections.ArrayList, ByVal RectangleF As System.Drawing.RectangleF, ByVal AreaSymbol As MapSuite.AreaSymbol) Handles mCustomAreaSymbol.CustomDraw

        Dim rf As RectangleF
        Dim w As Single
        Dim h As Single
        Dim ptsCount As Integer = 0
        Dim PointF As PointF()
        Dim X As Integer

        Dim left As Single
        Dim right As Single
        Dim top As Single
        Dim bottom As Single

        For Each PointF In PointFArray
            ' Only the first ring seeds the bounds, using its first point before the shift; the
            ' loop below then compares the shifted points.
            If ptsCount = 0 Then
                left = PointF(ptsCount).X
                right = PointF(ptsCount).X
                top = PointF(ptsCount).Y
                bottom = PointF(ptsCount).Y
            End If

            For X = 0 To PointF.GetLength(0) - 1
                ' Arrays are reference types, so this shift changes the rings in PointFArray
                ' itself, and FillPolygon below draws the shifted points.
                PointF(X).X = PointF(X).X - 3
                PointF(X).Y = PointF(X).Y - 3

                If PointF(X).X > left Then
                    left = PointF(X).X
                End If
                If PointF(X).Y > top Then
                    top = PointF(X).Y
                End If

                If PointF(X).X < right Then
                    right = PointF(X).X
                End If
                If PointF(X).Y < bottom Then
                    bottom = PointF(X).Y
                End If
            Next
            ptsCount += 1
        Next
        w = left - right
        h = top - bottom

        rf = New RectangleF(right, bottom, w, h)

        ' An angle of 0 runs the gradient horizontally, from pink at the smallest X to green at
        ' the largest.
        Dim lb As LinearGradientBrush = New Drawing2D.LinearGradientBrush(rf, Color.LightPink, Color.LightGreen, 0.0F, False)
        Dim PointFArrays As PointF()
        For Each PointFArrays In PointFArray
            g.FillPolygon(lb, PointFArrays)
        Next
        lb.Dispose()
    End Sub

    Private Sub DrawMap()
        ' A new bitmap is made on every redraw, sized to the picture box. The old image is
        ' disposed only after it is replaced.
        Dim mBitMap As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim mGraphics As Graphics = Graphics.FromImage(mBitMap)
        mMapEngine.GetMap(mGraphics, mCurrentExtent, mBitMap.Width, mBitMap.Height, Geometry.MapLengthUnits.Meter, 0)
        mGraphics.Dispose()
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = mBitMap
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' Panel 0 shows the world point in degrees, minutes and seconds, panel 1 shows raw world
        ' X/Y, and panel 2 shows pixel X/Y.
        Dim mPointR As PointR = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        StatusBar1.Panels(0).Text = Geometry.DecimalDegrees.DecimalDegreesToDMS(mPointR)
        StatusBar1.Panels(1).Text = "X: " + CStr(mPointR.X) + "  Y: " + CStr(mPointR.Y)
        StatusBar1.Panels(2).Text = "X: " + CStr(e.X) + "  Y: " + CStr(e.Y)

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' The pushed toolbar button decides what a click does. With none pushed, the extent is
        ' unchanged but the map is still redrawn.
        For Each mToolBarButton As ToolBarButton In ToolBar1.Buttons
            If mToolBarButton.Pushed Then
                Select Case mToolBarButton.Text
                    Case "ZI"
                        mCurrentExtent = mMapEngine.ZoomInToCenter(mCurrentExtent, 40, New System.Drawing.PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                    Case "ZO"
                        mCurrentExtent = mMapEngine.ZoomOutToCenter(mCurrentExtent, 40, New System.Drawing.PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                    Case "PAN"
                        mCurrentExtent = mMapEngine.CenterAt(mCurrentExtent, New System.Drawing.PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                End Select
            End If
        Next
        DrawMap()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' ZI, ZO and PAN only set a mode for later map clicks. FE and the pan buttons change the
        ' extent and redraw at once.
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

        ' Un-pushes every other button, so at most one mode stays active. Clicking FE or a pan
        ' button therefore clears the current mode.
        For Each mToolbarButton As ToolBarButton In ToolBar1.Buttons
            If Not mToolbarButton Is e.Button Then
                mToolbarButton.Pushed = False
            End If
        Next
    End Sub

End Class
