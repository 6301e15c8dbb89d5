Imports MapSuite
Imports MapSuite.Geometry
Imports System.Drawing.Drawing2D


Public Class BaseSampleApp
    ''' <summary>
    ''' WithEvents is needed for the Handles clause on AfterLayersDraw.
    ''' </summary>
    Private WithEvents mMapEngine As New MapEngine()
    ''' <summary>
    ''' This is the only view state. Every tool replaces it and then calls DrawMap.
    ''' </summary>
    Private mCurrentExtent As RectangleR

    ''' <summary>
    ''' The X and Y values are in decimal degrees, the same units that DrawMap passes to GetMap.
    ''' </summary>
    Dim mPointShape As PointShape = New PointShape(-97.734, 30.284)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Get Full Extent"
    ''' <summary>
    ''' The shapefile paths are relative, so they resolve against the process working directory.
    ''' </summary>
    Private Sub BaseSampleApp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Layer As Layer

        'Since Engine is Used to Control the Map, we need to store Features in Layer
        'object So Create New Layer for our Application
        Layer = New Layer("..\sampledata\world\cntry02.shp")
        'Calling Procedure to Prepare our Layer according to our Convenience
        PrepareLayer(Layer)

        'Similarly We Will Create other Layers
        Layer = New Layer("..\sampledata\usa\states.shp")
        PrepareLayer(Layer)
        Layer = New Layer("..\sampledata\usa\texas\texascounties.shp")
        PrepareLayer(Layer)
        Layer = New Layer("..\sampledata\usa\ushigh.shp")
        PrepareLayer(Layer)
        Layer = New Layer("..\sampledata\usa\austin\austinurban.shp")
        PrepareLayer(Layer)
        Layer = New Layer("..\sampledata\usa\austin\austinstreets.shp")
        PrepareLayer(Layer)


        'Calculating Full Extent For Change in Layer
        mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)

        'Drawing Map Again
        DrawMap()
    End Sub
#End Region

#Region "Prepare Layers"
    Private Sub PrepareLayer(ByVal Layer As Layer)
        ' The ThresholdUnit is set to meters, so the threshold numbers below, such as 30000 or 50,
        ' are read in meters.
        Layer.ThresholdUnit = ThresholdUnits.Meters
        ' ShapeName is matched case-sensitively. A layer matching no case is still added, but it
        ' has no thresholds or symbols.
        Select Case Layer.ShapeName
            Case "cntry02"
                Dim areaThreshold As New Threshold(30000, 0)
                Dim areaSymbolRenderer As New SymbolRenderer(New AreaSymbol(New Pen(Color.Black, 1), New SolidBrush(Color.LightSkyBlue)))
                'Adding Symbol Renderer the Threshold Collection for thresholds of Area Shape
                areaThreshold.SymbolRenderers.Add(areaSymbolRenderer)
                'Finally Adding Threshold into the Collection of Layer's Thresholds
                Layer.Thresholds.Add(areaThreshold)
            Case "states"
                Dim areaThreshold As New Threshold(30000, 0)
                Dim areaSymbolRenderer As New SymbolRenderer(New AreaSymbol(New Pen(Color.Black, 1), New SolidBrush(Color.LightPink)))
                'Adding Symbol Renderer the Threshold Collection for thresholds of Area Shape
                areaThreshold.SymbolRenderers.Add(areaSymbolRenderer)
                'Finally Adding Threshold into the Collection of Layer's Thresholds
                Layer.Thresholds.Add(areaThreshold)
            Case "texascounties"
                Dim areaThreshold As New Threshold(1800, 0)
                Dim areaSymbolRenderer As New SymbolRenderer(New AreaSymbol(New Pen(Color.Black, 1), New SolidBrush(Color.LightPink)))
                'Adding Symbol Renderer the Threshold Collection for thresholds of Area Shape
                areaThreshold.SymbolRenderers.Add(areaSymbolRenderer)
                'Finally Adding Threshold into the Collection of Layer's Thresholds
                Layer.Thresholds.Add(areaThreshold)
            Case "ushigh"
                Dim linearThreshold As New Threshold(2500, 0)
                ' The black pen is one pixel wider than the red one and is added first. If
                ' renderers draw in list order, the red line then sits on a black edge half a
                ' pixel wide per side.
                Dim BlackLineSymbolRenderer As New SymbolRenderer(New LineSymbol(New Pen(Color.Black, 4)))
                Dim RedLineSymbolRenderer As New SymbolRenderer(New LineSymbol(New Pen(Color.Red, 3)))
                'Adding Symbol Renderers the Threshold Collection for thresholds of Line Shape
                linearThreshold.SymbolRenderers.Add(BlackLineSymbolRenderer)
                linearThreshold.SymbolRenderers.Add(RedLineSymbolRenderer)
                'Finally Adding Threshold into the Collection of Layer's Thresholds
                Layer.Thresholds.Add(linearThreshold)
            Case "austinurban"
                Dim areaThreshold As New Threshold(1000, 0)
                ' Creating Pen for GREEN outline and Transparent BLUE Brush for the Area with Alpha 50
                Dim areaSymbolRenderer As New SymbolRenderer(New AreaSymbol(New Pen(Color.Green, 1), New SolidBrush(Color.FromArgb(50, 0, 0, 255))))
                'Adding Symbol Renderer the Threshold Collection for thresholds of Area Shape
                areaThreshold.SymbolRenderers.Add(areaSymbolRenderer)
                'Finally Adding Threshold into the Collection of Layer's Thresholds
                Layer.Thresholds.Add(areaThreshold)
            Case "austinstreets"
                Dim NavigatingThreshold As New Threshold(50, 0)
                'First Symbol Renderer
                Dim emphasisLine As New SymbolValueCollection
                Dim emphasisLine11 As Pen = New Pen(Color.Black, 10)

                emphasisLine11.EndCap = LineCap.Round
                emphasisLine11.StartCap = Drawing.Drawing2D.LineCap.Round
                emphasisLine.Add(New SymbolValueRenderer.Value("A11", New LineSymbol(emphasisLine11)))

                Dim emphasisLine12 As Pen = New Pen(Color.Black, 6)

                emphasisLine12.EndCap = LineCap.Round
                emphasisLine12.StartCap = Drawing.Drawing2D.LineCap.Round
                emphasisLine.Add(New SymbolValueRenderer.Value("A25", New LineSymbol(emphasisLine12)))
                ' One pen, emphasisLine12, is shared by four codes.
                emphasisLine.Add(New SymbolValueRenderer.Value("A21", New LineSymbol(emphasisLine12)))
                emphasisLine.Add(New SymbolValueRenderer.Value("A35", New LineSymbol(emphasisLine12)))
                emphasisLine.Add(New SymbolValueRenderer.Value("A31", New LineSymbol(emphasisLine12)))
                ' Each entry is keyed by a value of the layer's cfcc field.
                Dim renderer1 As New SymbolValueRenderer("cfcc", emphasisLine)

                Dim emphasisLine2 As New SymbolValueCollection
                Dim emphasisLine21 As Pen = New Pen(Color.DarkGreen, 8)

                emphasisLine21.EndCap = LineCap.Round
                emphasisLine21.StartCap = LineCap.Round

                Dim emphasisLine22 As Pen = New Pen(Color.Green, 4)

                emphasisLine22.EndCap = LineCap.Round
                emphasisLine22.StartCap = LineCap.Round

                Dim emphasisLine23 As Pen = New Pen(Color.LightPink, 3)

                emphasisLine23.EndCap = LineCap.Round
                emphasisLine23.StartCap = LineCap.Round

                ' Each code's pen here is narrower than its renderer1 pen for the same code, so if
                ' drawn over it a black edge shows on each side: A11 gets (10 - 8) / 2 = 1 px,
                ' A25/A21/A35 get (6 - 4) / 2 = 1 px, and A31 gets (6 - 3) / 2 = 1.5 px. A41
                ' appears only in this renderer, so it has no black edge.
                emphasisLine2.Add(New SymbolValueRenderer.Value("A11", New LineSymbol(emphasisLine21)))
                emphasisLine2.Add(New SymbolValueRenderer.Value("A25", New LineSymbol(emphasisLine22)))
                emphasisLine2.Add(New SymbolValueRenderer.Value("A21", New LineSymbol(emphasisLine22)))
                emphasisLine2.Add(New SymbolValueRenderer.Value("A35", New LineSymbol(emphasisLine22)))
                emphasisLine2.Add(New SymbolValueRenderer.Value("A31", New LineSymbol(emphasisLine23)))
                emphasisLine2.Add(New SymbolValueRenderer.Value("A41", New LineSymbol(New Pen(Color.Black))))

                Dim renderer2 As New SymbolValueRenderer("cfcc", emphasisLine2)

                Dim emphasisLine3 As New SymbolValueCollection
                ' This draws a 1 px black centre line on A11, on top of the two wider lines.
                emphasisLine3.Add(New SymbolValueRenderer.Value("A11", New LineSymbol(New Pen(Color.Black))))
                Dim renderer3 As New SymbolValueRenderer("cfcc", emphasisLine3)

                'Adding Symbol Renderers to the Threshold Collection
                NavigatingThreshold.SymbolRenderers.Add(renderer1)
                NavigatingThreshold.SymbolRenderers.Add(renderer2)
                NavigatingThreshold.SymbolRenderers.Add(renderer3)
                'Finally Adding Threshold into the Collection of Layer's Thresholds
                Layer.Thresholds.Add(NavigatingThreshold)
        End Select


        'Adding Prepared Layers to the Collection of Layers of mMapEngine
        mMapEngine.Layers.Add(Layer)
    End Sub
#End Region

#Region "Draw Map"
    Private Sub DrawMap()
        Dim mapImage As Bitmap
        Dim mapGraphics As Graphics

        'Create New Image and set the Current Extent of mMapEngine
        mapImage = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        mapGraphics = Graphics.FromImage(mapImage)

        'Getting The Map
        mMapEngine.GetMap(mapGraphics, _
            mCurrentExtent, mapImage.Width, mapImage.Height, MapLengthUnits.DecimalDegrees, 0)
        ' Only the Graphics is released here. The bitmap stays in use as the PictureBox image.
        mapGraphics.Dispose()
        'Setting the Image of Picture Box with the bitmap of Image
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = mapImage

    End Sub

#End Region

#Region "Drag Mouse"

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim PointDMS As PointR = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        ' The panel indexes follow the AddRange order in the designer: 0 is DMS, 1 is decimal
        ' degrees and 2 is pixels. Reordering the panels changes which value lands where.
        StatusBar1.Panels(0).Text = DecimalDegrees.DecimalDegreesToDMS(PointDMS)
        StatusBar1.Panels(1).Text = "X: " & PointDMS.X & "  Y: " & PointDMS.Y
        StatusBar1.Panels(2).Text = "X: " & e.X & "  Y: " & e.Y
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim button As ToolBarButton
        ' At most one button is pushed here because ToolBar1_ButtonClick unpushes the rest.
        For Each button In ToolBar1.Buttons
            If button.Pushed = True Then

                Select Case button.Text
                    Case "ZI"

                        mCurrentExtent = mMapEngine.ZoomInToCenter( _
                            mCurrentExtent, 40, _
                            New PointF(e.X, e.Y), _
                            PictureBox1.Width, PictureBox1.Height)
                    Case "ZO"

                        mCurrentExtent = mMapEngine.ZoomOutToCenter( _
                            mCurrentExtent, 40, _
                            New PointF(e.X, e.Y), _
                            PictureBox1.Width, PictureBox1.Height)
                    Case "PAN"

                        mCurrentExtent = mMapEngine.CenterAt( _
                            mCurrentExtent, _
                            New PointF(e.X, e.Y), _
                            PictureBox1.Width, PictureBox1.Height)
                End Select
            End If
        Next
        ' This redraws on every mouse down, even when no mode is pushed.
        DrawMap()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim button As ToolBarButton
        ' This matches the buttons' Text values set in the designer, so renaming a button's Text
        ' silently disables its case.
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
        ' This clears every other button, so at most one of ZI, ZO or PAN stays pushed. Clicking
        ' FE or a pan arrow leaves no mode pushed, and map clicks then only redraw.
        For Each button In ToolBar1.Buttons
            If button IsNot e.Button Then button.Pushed = False
        Next
    End Sub
#End Region

    ''' <summary>
    ''' This runs after the layers are drawn, so the star and its label sit above every layer on
    ''' each redraw.
    ''' </summary>
    Private Sub mMapEngine_AfterLayersDraw(ByVal G As System.Drawing.Graphics) Handles mMapEngine.AfterLayersDraw
        'Draw the point shape you defined earlier on the image of the map
        mMapEngine.DrawShape(mPointShape, New PointSymbol(PointStyleEnum.Star, New Pen(Color.Black), New SolidBrush(Color.Red), 12.0F), G)
        mMapEngine.DrawText("Zoom In Here", New TextSymbol(New Font("Arial", 12), New SolidBrush(Color.Black)), mPointShape.X, mPointShape.Y, G)
    End Sub

End Class
