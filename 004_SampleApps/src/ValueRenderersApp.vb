' A Windows Forms map viewer that loads four Utah shapefiles into one MapEngine, styles each by
' its shape name with either a fixed symbol or per-value symbols, and draws the result into
' PictureBox1. The form keeps one current extent; every navigation action asks the engine for a
' new extent, stores it, and calls DrawMap to render it. Zoom-in, zoom-out and pan work in two
' steps: the toolbar click only marks that button pushed, and the next mouse-down on the map
' applies the pushed tool at the cursor. The fit-all and pan buttons act at once.
Imports MapSuite
Imports MapSuite.Geometry

Partial Public Class ValueRenderersApp

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region " Private Members "

    ''' <summary>
    ''' Holds every prepared layer; all extent math and drawing go through this one engine.
    ''' </summary>
    Private mMapEngine As MapEngine = New MapEngine
    ''' <summary>
    ''' The world rectangle currently shown; replaced by each navigation step and read by DrawMap.
    ''' </summary>
    Private mCurrentExtent As RectangleR


#End Region

#Region " Event Handlers "

    Private Sub ValueRenderersApp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All four layers are styled and added before GetFullExtent runs, so the starting extent
        ' is computed with every layer present.
        PrepareLayer(New Layer("..\sampledata\usa\utah\utahstate.shp"))
        PrepareLayer(New Layer("..\sampledata\usa\utah\utahhydropoly.shp"))
        PrepareLayer(New Layer("..\sampledata\usa\utah\utahhydroline.shp"))
        PrepareLayer(New Layer("..\sampledata\usa\utah\utahurban.shp"))
        'Retrieve the full extent of the layer.  Passing in the Width and Height of the current picture box
        mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)
        DrawMap()
    End Sub

    ''' <summary>
    ''' Attaches at most one threshold with one renderer to the layer, chosen by its shape name,
    ''' then adds the layer to the engine.
    ''' </summary>
    Private Sub PrepareLayer(ByVal Layer As Layer)
        Layer.ThresholdUnit = MapSuite.Geometry.ThresholdUnits.ScreenPixels

        ' Matching is an exact string compare on ShapeName; a layer that matches no case is still
        ' added to the engine, with no thresholds.
        Select Case Layer.ShapeName

            Case "utahstate"
                Dim mThreshold1 As Threshold

                Dim mSymbolRenderer1 As SymbolRenderer
                mThreshold1 = New Threshold(10000, 0)
                'Set the default renderer for the symbols.  These symbols will override the geometry's original symbols
                mSymbolRenderer1 = New SymbolRenderer(New AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New SolidBrush(Color.Beige)))
                ' The outline pen has alpha 0, so state borders are invisible and only the beige
                ' fill shows.
                mThreshold1.SymbolRenderers.Add(mSymbolRenderer1)

                Layer.Thresholds.Add(mThreshold1)

            Case "utahhydropoly"
                Dim mThreshold1 As Threshold

                Dim mSymbolRenderer1 As SymbolValueRenderer


                mThreshold1 = New Threshold(10000, 0)

                'Create the row collection which hold and order symbols by value in the identifier feild
                Dim mSymbolValueCollection1 As MapSuite.SymbolValueCollection = New SymbolValueCollection()
                'We specify the value string as we add the record renderers to the collection
                'Lake,Lake Dry,Lake Intermittent,Reservoir, and Reservoir Intermittent for the Feature field which is our identifier feild.  This 
                'allows the mapsuite to draw this area filled with wather like the converted map.

                mSymbolValueCollection1.Add(New SymbolValueRenderer.Value("Lake", New AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New SolidBrush(Color.LightSkyBlue))))
                ' The texture image is read from a path relative to the working directory when
                ' this line runs, so a missing file fails here during form load.
                mSymbolValueCollection1.Add(New SymbolValueRenderer.Value("Lake Dry", New AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New TextureBrush(New Bitmap("../sampledata/Textures/rust pebbles.bmp")))))
                mSymbolValueCollection1.Add(New SymbolValueRenderer.Value("Lake Intermittent", New AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent20, Color.Black, Color.LightSkyBlue))))
                mSymbolValueCollection1.Add(New SymbolValueRenderer.Value("Reservoir", New AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New SolidBrush(Color.SeaGreen))))
                mSymbolValueCollection1.Add(New SymbolValueRenderer.Value("Reservoir Intermittent", New AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent20, Color.Black, Color.SeaGreen))))


                'Create the renderer based on the collection of row symbols that i would like renderered
                mSymbolRenderer1 = New SymbolValueRenderer("Feature", mSymbolValueCollection1)
                ' Features are picked by the text in their Feature field, so each symbol applies
                ' only to records whose value equals one of the five strings above.
                mThreshold1.SymbolRenderers.Add(mSymbolRenderer1)

                Layer.Thresholds.Add(mThreshold1)

            Case "utahhydroline"
                Dim mThreshold1 As Threshold

                Dim mSymbolRenderer1 As SymbolValueRenderer
                mThreshold1 = New Threshold(1000, 0)


                Dim mSymbolValueCollection1 As MapSuite.SymbolValueCollection = New SymbolValueCollection()

                ' This dashed pen is used only for Stream Intermittent.
                Dim mPen As New Pen(Color.DarkGreen, 1)
                mPen.DashStyle = Drawing2D.DashStyle.DashDotDot

                mSymbolValueCollection1.Add(New SymbolValueRenderer.Value("Canal", New LineSymbol(New Pen(Color.DarkGreen, 1))))
                ' Dams get a 5-pixel orange pen, so they stand out against the 1-pixel canals and
                ' streams.
                mSymbolValueCollection1.Add(New SymbolValueRenderer.Value("Dam", New LineSymbol(New Pen(Color.Orange, 5))))
                mSymbolValueCollection1.Add(New SymbolValueRenderer.Value("Stream", New LineSymbol(New Pen(Color.DarkBlue, 1))))


                ' Recoloring happens before the pen is handed to the symbol, so intermittent
                ' streams draw dark blue dash-dot-dot; the dark green set at construction never
                ' shows.
                mPen.Color = Color.DarkBlue
                mSymbolValueCollection1.Add(New SymbolValueRenderer.Value("Stream Intermittent", New LineSymbol(mPen)))



                'Create the renderer based on the collection of row symbols that i would like renderered
                mSymbolRenderer1 = New SymbolValueRenderer("Feature", mSymbolValueCollection1)
                mThreshold1.SymbolRenderers.Add(mSymbolRenderer1)

                Layer.Thresholds.Add(mThreshold1)
            Case "utahurban"
                Dim mThreshold1 As Threshold

                Dim mSymbolRenderer1 As SymbolRenderer
                mThreshold1 = New Threshold(1000, 0)
                'Set the default renderer for the symbols.  These symbols will override the geometry's original symbols
                mSymbolRenderer1 = New SymbolRenderer(New AreaSymbol(New Pen(Color.FromArgb(200, Color.DarkRed)), New SolidBrush(Color.FromArgb(100, Color.Red))))
                ' Alpha 200 on the outline and 100 on the fill leave urban areas partly
                ' transparent, so layers added earlier stay visible beneath them.
                mThreshold1.SymbolRenderers.Add(mSymbolRenderer1)

                Layer.Thresholds.Add(mThreshold1)
        End Select
        mMapEngine.Layers.Add(Layer)
    End Sub

    ''' <summary>
    ''' Renders into a fresh bitmap sized to the picture box and then swaps it in.
    ''' </summary>
    Private Sub DrawMap()
        'draw in memory, then post to image
        Dim mBitmap As Bitmap = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim mGraphics As Graphics = System.Drawing.Graphics.FromImage(mBitmap)
        mMapEngine.GetMap(mGraphics, mCurrentExtent, mBitmap.Width, mBitmap.Height, MapLengthUnits.Feet, 0)
        ' The Graphics is released before the bitmap is shown.
        mGraphics.Dispose()

        ' The previous image is disposed before replacement; the new bitmap then belongs to the
        ' picture box until the next redraw disposes it.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = mBitmap
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim mPointR As PointR

        ' Converts the cursor pixel to world coordinates from the picture box size; the status bar
        ' needs at least three panels for the indexes below.
        mPointR = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        StatusBar1.Panels(0).Text = MapSuite.Geometry.DecimalDegrees.DecimalDegreesToDMS(mPointR)
        StatusBar1.Panels(1).Text = "X: " & mPointR.X & "  Y: " & mPointR.Y

        StatusBar1.Panels(2).Text = "X: " & e.X & "  Y: " & e.Y

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim mToolBarButton As System.Windows.Forms.ToolBarButton

        ' ButtonClick unpushes every other button, so at most one button is pushed and only that
        ' button's tool runs here.
        For Each mToolBarButton In ToolBar1.Buttons
            If mToolBarButton.Pushed Then
                Select Case mToolBarButton.Text
                    Case "ZI"
                        ' The new extent is centered on the clicked pixel.
                        mCurrentExtent = mMapEngine.ZoomInToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                    Case "ZO"
                        mCurrentExtent = mMapEngine.ZoomOutToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                    Case "PAN"
                        mCurrentExtent = mMapEngine.CenterAt(mCurrentExtent, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)

                End Select
            End If
        Next

        ' Redraws on every mouse-down, even when no tool is pushed and the extent is unchanged.
        DrawMap()

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim mToolBarButton As System.Windows.Forms.ToolBarButton


        ' Cases match the button captions, so renaming a button's text silently disables its
        ' action.
        Select Case e.Button.Text
            Case "ZI"
                ' Zoom and pan modes only mark the button; the extent changes on the next map
                ' mouse-down.
                e.Button.Pushed = True
            Case "ZO"
                e.Button.Pushed = True
            Case "PAN"
                e.Button.Pushed = True
            Case "FE"
                'Retrieve the full extent of the layer.  Passing in the Width and Height of the current picture box
                mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)
                DrawMap()
            Case "P Left"
                ' Each pan shifts the current extent in the named direction, with 20 passed as the
                ' pan amount, and redraws immediately.
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.West, 20, 0)
                DrawMap()
            Case "P Right"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.East, 20, 0)
                DrawMap()
            Case "P Up"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.North, 20, 0)
                DrawMap()
            Case "P Down"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.South, 20, 0)
                DrawMap()


        End Select

        'Turn off the last pushed
        For Each mToolBarButton In ToolBar1.Buttons
            ' Every other button is unpushed, so clicking fit-all or a directional pan also clears
            ' any active zoom or pan mode.
            If mToolBarButton IsNot e.Button Then
                mToolBarButton.Pushed = False
            End If
        Next mToolBarButton

    End Sub

#End Region
End Class
