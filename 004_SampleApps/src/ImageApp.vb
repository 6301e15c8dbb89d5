' Shows a road shapefile over a TIF image in PictureBox1 and lets the user navigate it. The only
' view state is mCurrentExtent: each toolbar or mouse action replaces it with a value from
' mMapEngine, then calls DrawMap to repaint. The ZI, ZO and PAN buttons only mark a mode; the next
' mouse press on the picture applies it.
Imports MapSuite

Public Class ImageApp
    Private mMapEngine As New MapEngine
    ''' <summary>
    ''' World extent now shown; every navigation step overwrites it before redrawing.
    ''' </summary>
    Private mCurrentExtent As Geometry.RectangleR

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub ImageApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myLayer As New Layer("..\sampledata\usa\unionspring\unionspringroads.shp")
        ' Makes the Threshold(20, 0) below count in screen percentages.
        myLayer.ThresholdUnit = Geometry.ThresholdUnits.ScreenPercentage
        Dim myThreshold As New Threshold(20, 0)
        Dim mySymbolCollection As New SymbolCollection
        ' Both renderers go into one threshold: a 5-pixel black line and a 4-pixel light yellow
        ' line on the same roads.
        Dim mySymbolRender As New SymbolRenderer(New LineSymbol(New Pen(Color.Black, 5)))
        Dim myFillSymbolRenderer As New SymbolRenderer(New LineSymbol(New Pen(Color.LightGoldenrodYellow, 4)))
        myThreshold.SymbolRenderers.Add(mySymbolRender)
        myThreshold.SymbolRenderers.Add(myFillSymbolRenderer)
        myLayer.Thresholds.Add(myThreshold)
        mMapEngine.Layers.Add(myLayer)

        Dim myImageLayer As New ImageLayer("..\sampledata\usa\unionspring\doqq_cir_unionsprg_ny.tif")
        mMapEngine.ImageLayers.Add(myImageLayer)

        ' Start at the full extent for the picture box's pixel size.
        mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)

        DrawMap()

    End Sub

    Private Sub DrawMap()
        ' Renders into a new bitmap sized to the picture box. The old image is disposed before the
        ' swap, so redraws don't keep old bitmaps alive.
        Dim myBitmap As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(myBitmap)
        mMapEngine.GetMap(g, mCurrentExtent, myBitmap.Width, myBitmap.Height, Geometry.MapLengthUnits.Inches, 0)
        g.Dispose()
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = myBitmap

    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' Panel 1 shows the world position under the cursor; panel 2 shows the pixel position.
        Dim myWorldPointR As Geometry.PointR = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        StatusBar1.Panels(1).Text = "X: " & myWorldPointR.X & "  Y: " & myWorldPointR.Y
        StatusBar1.Panels(2).Text = "X: " & e.X & "  Y: " & e.Y
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Applies the pushed mode at the pressed pixel, with 40 as the zoom amount. If no mode is
        ' pushed, the extent is unchanged but the map is still redrawn.
        For Each btn As ToolBarButton In ToolBar1.Buttons
            If btn.Pushed Then
                Select Case btn.Text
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

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Text
            Case "ZI"
                ' Mode buttons only set Pushed here; the map changes on the next MouseDown.
                e.Button.Pushed = True

            Case "ZO"
                e.Button.Pushed = True
            Case "PAN"
                e.Button.Pushed = True

            Case "FE"
                mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)
                DrawMap()

            Case "P Left"
                ' Pans by 20 and redraws at once, with no mouse press needed.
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

        ' Unpushes all other buttons, so at most one mode stays active. Clicking FE or a pan
        ' button also clears any pushed mode.
        For Each btn As ToolBarButton In ToolBar1.Buttons
            If btn IsNot e.Button Then btn.Pushed = False
        Next
    End Sub

End Class
