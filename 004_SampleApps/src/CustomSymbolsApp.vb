' A Windows Forms map viewer that loads two shapefiles into a MapEngine, styles them with three
' symbols whose drawing is done by the CustomDraw handlers in this class, and renders the map into
' PictureBox1. The view being shown lives in mCurrentExtent: Load sets it to the full extent, and
' toolbar clicks and mouse presses replace it and then call DrawMap to repaint. The ZI, ZO and PAN
' buttons only stay pushed to mark a mode, and the next mouse press on the picture applies that
' mode at the clicked pixel. Mouse movement reports the cursor in pixels, world coordinates and
' degrees-minutes-seconds.
Imports MapSuite
Imports MapSuite.Geometry

Public Class CustomSymbolsApp

    ''' <summary>
    ''' All three symbols are declared WithEvents so their CustomDraw events reach the handlers
    ''' below, and PrepareLayer passes these same instances to the layer renderers.
    ''' </summary>
    Dim WithEvents mCustomAreaSymbol As New AreaSymbol(StyleType.Texture)
    Dim WithEvents mCustomTextSymbol As New TextSymbol(StyleType.Texture)
    Dim WithEvents mCustomPointSymbol As New PointSymbol(PointStyleEnum.Star)
    Dim mMapEngine As New MapEngine
    ''' <summary>
    ''' World rectangle currently on screen; every navigation action replaces it and DrawMap reads
    ''' it.
    ''' </summary>
    Dim mCurrentExtent As RectangleR

    Private Sub CustomSymbolsApp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both layers are prepared and added before the full extent is taken and before the first
        ' draw.
        PrepareLayer(New Layer("..\sampledata\mexico\mexico.shp"))
        PrepareLayer(New Layer("..\sampledata\mexico\cities.shp"))

        ' the full extent may be obtained and stored for later use.
        mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)
        DrawMap()
    End Sub

    Private Sub PrepareLayer(ByVal Layer As Layer)
        Layer.ThresholdUnit = Geometry.ThresholdUnits.PixelsOnScreen
        Dim mNewSymbolRenderer As SymbolRenderer

        ' A layer whose ShapeName matches neither case gets no thresholds but is still added to
        ' the engine.
        Select Case Layer.ShapeName
            Case "mexico"
                Dim mNewThreshold As New Threshold(10000, 0)
                Dim mNewSymbolCollection As New SymbolCollection
                ' Mexico gets two area symbols in one collection: a black-outlined dark green
                ' fill, then the custom gradient symbol.
                mNewSymbolCollection.Add(New AreaSymbol(New Pen(System.Drawing.Color.Black), New SolidBrush(System.Drawing.Color.DarkGreen), 3, 3))
                mNewSymbolCollection.Add(mCustomAreaSymbol)

                mNewSymbolRenderer = New SymbolRenderer(mNewSymbolCollection)
                mNewThreshold.SymbolRenderers.Add(mNewSymbolRenderer)
                Layer.Thresholds.Add(mNewThreshold)
            Case "cities"
                Dim mNewPointThreshold As New Threshold(10000, 0)
                Dim mNewPointSymbolRenderer As New SymbolRenderer(mCustomPointSymbol)
                mNewPointThreshold.SymbolRenderers.Add(mNewPointSymbolRenderer)

                ' Cities are labeled from their "Name" field using the custom text symbol.
                mNewPointThreshold.LabelRenderers.Add(New LabelRenderer("Name", mCustomTextSymbol))
                Layer.Thresholds.Add(mNewPointThreshold)
        End Select

        mMapEngine.Layers.Add(Layer)
    End Sub


    ''' <summary>
    ''' Each entry of PointFArray is one PointF array, and each is filled with its own gradient,
    ''' pink at the center and light green at the edge. The single surround color applies to every
    ''' edge point.
    ''' </summary>
    Private Sub mCustomAreaSymbol_CustomDraw(ByVal g As System.Drawing.Graphics, ByVal PointFArray As System.Collections.ArrayList, ByVal RectangleF As System.Drawing.RectangleF, ByVal AreaSymbol As AreaSymbol) Handles mCustomAreaSymbol.CustomDraw
        Dim mColorArray As Color() = {Color.LightGreen}
        For Each PointFs() As PointF In PointFArray
            ' Set the gradient mode, using the path created earlier, and set the colors.
            Dim mPath As New System.Drawing.Drawing2D.GraphicsPath
            mPath.AddPolygon(PointFs)
            Dim mPathGradientBrush As New System.Drawing.Drawing2D.PathGradientBrush(mPath.PathPoints)
            mPathGradientBrush.CenterColor = System.Drawing.Color.Pink
            mPathGradientBrush.SurroundColors = mColorArray

            ' fill the area with the gradient color using path.
            g.FillPolygon(mPathGradientBrush, PointFs)

            ' Dispose used resources
            mPathGradientBrush.Dispose()
            mPath.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Far alignment on both axes puts the text at the bottom-right of a rectangle exactly its
    ''' measured size, with the top 22 pixels above Y. For example, text measuring 60 by 19 at (100,
    ''' 200) fills the box from (100, 178) to (160, 197). The brush blends red to green horizontally
    ''' across that width.
    ''' </summary>
    Private Sub mCustomTextSymbol_CustomDraw(ByVal g As System.Drawing.Graphics, ByVal PointFArray As System.Collections.ArrayList, ByVal X As Single, ByVal Y As Single, ByVal TextSymbol As TextSymbol, ByVal Text As String) Handles mCustomTextSymbol.CustomDraw
        Dim mSizeMeasured As New SizeF
        Dim mStringFormat As New StringFormat
        mStringFormat.Alignment = StringAlignment.Far
        mStringFormat.LineAlignment = StringAlignment.Far
        Dim mFont As New Font("Arial", 12, FontStyle.Bold)

        mSizeMeasured = g.MeasureString(Text, mFont)
        Dim mRectangleF As New RectangleF(X, Y - 22, mSizeMeasured.Width, mSizeMeasured.Height)
        Dim mLinearGradientBrush As New Drawing2D.LinearGradientBrush(mRectangleF, Color.Red, Color.Green, 0F, False)

        g.DrawString(Text, mFont, mLinearGradientBrush, mRectangleF, mStringFormat)
        mLinearGradientBrush.Dispose()
        mFont.Dispose()
        mStringFormat.Dispose()
    End Sub

    Private Sub mCustomPointSymbol_CustomDraw(ByVal g As System.Drawing.Graphics, ByVal PointF As System.Drawing.PointF, ByVal PointSymbol As PointSymbol) Handles mCustomPointSymbol.CustomDraw
        Dim mPath As New System.Drawing.Drawing2D.GraphicsPath
        ' A 20 by 20 square is centered on the point after CInt rounding: a point at (50.4, 30.6)
        ' gives a square whose corner is at (40, 21).
        Dim mRectangle As Rectangle = New Rectangle(CInt(PointF.X - 10), CInt(PointF.Y - 10), 20, 20)
        mPath.AddEllipse(mRectangle)

        Dim mPathGradientBrush As New System.Drawing.Drawing2D.PathGradientBrush(mPath.PathPoints)

        ' The yellow center fades to a fully transparent edge, and the tiny FocusScales shrink the
        ' solid yellow area to nearly a single point.
        Dim mColorArray As Color() = {Color.FromArgb(0, 0, 0, 0)}
        mPathGradientBrush.CenterColor = System.Drawing.Color.Yellow
        mPathGradientBrush.SurroundColors = mColorArray
        mPathGradientBrush.FocusScales = New PointF(0.01, 0.01)
        g.FillEllipse(mPathGradientBrush, mRectangle)

        mPathGradientBrush.Dispose()
        mPath.Dispose()
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' Pixel coordinates are mapped to world coordinates using the current size of the picture
        ' box.
        Dim mPointR As PointR = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        StatusBar1.Panels(0).Text = DecimalDegrees.DecimalDegreesToDMS(mPointR)
        StatusBar1.Panels(1).Text = "X: " & mPointR.X & "  Y: " & mPointR.Y
        StatusBar1.Panels(2).Text = "X: " & e.X & "  Y: " & e.Y
    End Sub

    Private Sub DrawMap()
        ' Each redraw paints into a new bitmap sized to the picture box, and the previous image is
        ' disposed before the new one replaces it.
        Dim mMapImage As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim mGraphicsMap As Graphics = Graphics.FromImage(mMapImage)
        mMapEngine.GetMap(mGraphicsMap, mCurrentExtent, mMapImage.Width, mMapImage.Height, Geometry.MapLengthUnits.Feet, 0)
        mGraphicsMap.Dispose()
        If Me.PictureBox1.Image IsNot Nothing Then Me.PictureBox1.Image.Dispose()
        Me.PictureBox1.Image = mMapImage

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Only a pushed button acts, and the click handler releases every other button whenever
        ' one is clicked.
        For Each mToolBarButton As ToolBarButton In ToolBar1.Buttons
            If mToolBarButton.Pushed = True Then
                Dim mButtonText As String = mToolBarButton.Text
                Select Case mButtonText
                    Case "ZI"
                        ' The zoom is centered on the clicked pixel.
                        mCurrentExtent = mMapEngine.ZoomInToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                    Case "ZO"
                        mCurrentExtent = mMapEngine.ZoomOutToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                    Case "PAN"
                        mCurrentExtent = mMapEngine.CenterAt(mCurrentExtent, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                End Select
            End If
        Next
        ' The map is redrawn on every press, even when no mode button is pushed.
        DrawMap()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        ' ZI, ZO and PAN only change the pushed state, while FE and the four pan buttons change
        ' the extent and redraw at once.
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

        ' Every button except the one clicked is released, so clicking FE or a pan button also
        ' cancels any pushed mode.
        For Each mToolBarButton As ToolBarButton In ToolBar1.Buttons
            If mToolBarButton IsNot e.Button Then
                mToolBarButton.Pushed = False
            End If
        Next
    End Sub

End Class
