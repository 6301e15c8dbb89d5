' Loads one census-tract shapefile, shades each tract by its "perchisp01" value through a
' class-break renderer, and paints the result into PictureBox1. The form keeps the displayed world
' extent in one field, and every pan, zoom or full-extent action replaces that extent and then
' calls DrawMap. Toolbar clicks choose a mode by leaving one button pushed, and a later mouse
' press on the picture applies that mode at the pressed point.
Imports MapSuite
Imports MapSuite.Geometry

Public Class ClassBreakRenderersApp
    Inherits System.Windows.Forms.Form

    Private mMapEngine As New MapEngine
    ''' <summary>
    ''' World rectangle currently shown; it is shared by DrawMap and every navigation handler.
    ''' </summary>
    Private mCurrentExtent As RectangleR

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Private Sub ClassBreakRenderersApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mLayer As New Layer("..\sampledata\usa\austin\austintracts.shp")

        'adding map layer
        mLayer.ThresholdUnit = ThresholdUnits.Pixels
        Dim mThreshold As New Threshold(10000, 0)
        Dim mClassBreaks As New SymbolClassBreakCollection

        ' Breaks are added in ascending value order (15, 30, 45), each with the same black outline
        ' and a darker green fill than the one before.
        mClassBreaks.Add(New SymbolClassBreakRenderer.ClassBreak(15, New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightGoldenrodYellow))))
        mClassBreaks.Add(New SymbolClassBreakRenderer.ClassBreak(30, New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightGreen))))
        mClassBreaks.Add(New SymbolClassBreakRenderer.ClassBreak(45, New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LimeGreen))))

        ' The closing cap at 60 carries two area symbols instead of one.
        Dim cap As New SymbolClassBreakRenderer.ClassBreakCap(60, New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.DarkGreen)), New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.Green)))
        mClassBreaks.Add(cap)


        ' The renderer reads the "perchisp01" field of each feature to pick a break.
        Dim mSymbolClassBreakRenderer As New SymbolClassBreakRenderer("perchisp01", mClassBreaks)

        mThreshold.SymbolRenderers.Add(mSymbolClassBreakRenderer)
        mLayer.Thresholds.Add(mThreshold)
        mMapEngine.Layers.Add(mLayer)
        ' The extent is computed only after the layer is in the engine, so the first draw has
        ' layers to measure.
        mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)
        DrawMap()
    End Sub

    Private Sub DrawMap()
        ' Each redraw renders into a new bitmap sized to the picture box.
        Dim mBitMap As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim mGraphics As Graphics = Graphics.FromImage(mBitMap)
        mMapEngine.GetMap(mGraphics, mCurrentExtent, mBitMap.Width, mBitMap.Height, MapLengthUnits.Inches, 0.0F)
        ' The Graphics is released once rendering ends, and the previous image is disposed before
        ' it is replaced, so repeated redraws do not keep old bitmaps alive.
        mGraphics.Dispose()
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = mBitMap

    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        'Show current location in status bar
        Dim mLocation As PointR = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        StatusBar1.Panels(0).Text = DecimalDegrees.DecimalDegreesToDMS(mLocation)
        StatusBar1.Panels(1).Text = "X: " & mLocation.X & "  Y: " & mLocation.Y
        StatusBar1.Panels(2).Text = "X: " & e.X & "  Y: " & e.Y
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        'Pan or Zoom the map 
        For Each button As ToolBarButton In ToolBar1.Buttons
            If button.Pushed = True Then
                Select Case button.Text
                    Case "ZI"
                        ' For example, with "ZI" pushed, a press at pixel (200, 150) zooms by 40
                        ' toward that point.
                        mCurrentExtent = mMapEngine.ZoomInToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)

                    Case "ZO"

                        mCurrentExtent = mMapEngine.ZoomOutToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)

                    Case "PAN"
                        mCurrentExtent = mMapEngine.CenterAt(mCurrentExtent, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)

                End Select
            End If
        Next
        ' The map is redrawn even when no mode button is pushed, in which case the extent is
        ' unchanged.
        DrawMap()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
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
                ' Pan buttons move the extent by 20 at once, without waiting for a mouse press.
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Left, 20, 0.0F)
                DrawMap()
            Case "P Right"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Right, 20, 0.0F)
                DrawMap()
            Case "P Up"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Up, 20, 0.0F)
                DrawMap()
            Case "P Down"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Down, 20, 0.0F)
                DrawMap()
        End Select

        'Only one button is pushed 
        For Each button As ToolBarButton In ToolBar1.Buttons
            If button IsNot e.Button Then
                button.Pushed = False
            End If
        Next
    End Sub

End Class
