' A Windows Forms map viewer that loads two Europe shapefile layers into a MapEngine and renders
' them as a bitmap shown in PictureBox1. Cities are drawn with five custom point symbols chosen by
' population class breaks. They are labelled by LabelValueRenderers keyed on the Capital field,
' with a different label set in each of two zoom ranges. The view lives in mCurrentExtent, and
' every handler that changes it calls DrawMap afterwards to replace the image. ZI, ZO and PAN act
' as modes that stay pushed until another toolbar button is clicked, and MouseDown applies the
' pushed mode at the clicked pixel.
Imports MapSuite
Imports System.Drawing.Drawing2D

Public Class LabelValueRenderersApp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The world rectangle currently on screen. DrawMap reads it, and the load, mouse and toolbar
    ''' handlers replace it.
    ''' </summary>
    Private mCurrentExtent As Geometry.RectangleR

    ''' <summary>
    ''' WithEvents lets the Handles clauses below hook each symbol's CustomDraw, which draws a
    ''' gradient circle of a fixed pixel size from 10 for symbol 1 up to 18 for symbol 5.
    ''' </summary>
    Private WithEvents mCustomPointSymbol1 As New PointSymbol(PointStyleEnum.Custom)
    Private WithEvents mCustomPointSymbol2 As New PointSymbol(PointStyleEnum.Custom)
    Private WithEvents mCustomPointSymbol3 As New PointSymbol(PointStyleEnum.Custom)
    Private WithEvents mCustomPointSymbol4 As New PointSymbol(PointStyleEnum.Custom)
    Private WithEvents mCustomPointSymbol5 As New PointSymbol(PointStyleEnum.Custom)

    Private mMapEngine As New MapEngine

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region " Events "

    Private Sub LabelValueRenderersApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrepareLayer(New Layer("..\sampledata\europe\europecountries.shp"))
        PrepareLayer(New Layer("..\sampledata\europe\europecities.shp"))
        ' Layers(1) can be read only after both PrepareLayer calls, since each call adds exactly
        ' one layer.
        mCurrentExtent = mMapEngine.Layers(1).Extent
        mCurrentExtent.ScaleUp(4.0)
        DrawMap()
    End Sub

    Private Sub PrepareLayer(ByVal Layer As Layer)
        ' The threshold ranges below are interpreted in meters because of this unit.
        Layer.ThresholdUnit = MapSuite.Geometry.ThresholdUnits.Meter
        ' A layer whose ShapeName matches neither case gets no thresholds but is still added at
        ' the end.
        Select Case Layer.ShapeName
            Case "europecountries"
                Dim threshold As New MapSuite.Threshold(10000, 0)
                ' Countries get a black outline and a light green fill across the whole 10000 to 0
                ' range.
                Dim renderer As New SymbolRenderer(New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightGreen)))
                threshold.SymbolRenderers.Add(renderer)
                Layer.Thresholds.Add(threshold)
            Case "europecities"
                'In the 10000 - 2500 zoom range only capital cities get name labels
                Dim threshold_125 As New MapSuite.Threshold(10000, 2500)
                ' Class breaks at 500000, 1000000 and 2000000 use symbols 1 to 3 (10, 12 and 14
                ' pixels), and the cap at 5000000 takes symbols 5 and 4.
                Dim classBreCollection1 As New SymbolClassBreakCollection
                classBreCollection1.Add(New SymbolClassBreakRenderer.ClassBreak(500000, mCustomPointSymbol1))
                classBreCollection1.Add(New SymbolClassBreakRenderer.ClassBreak(1000000, mCustomPointSymbol2))
                classBreCollection1.Add(New SymbolClassBreakRenderer.ClassBreak(2000000, mCustomPointSymbol3))
                Dim classBreakCap1 As New SymbolClassBreakRenderer.ClassBreakCap(5000000, mCustomPointSymbol5, mCustomPointSymbol4)
                classBreCollection1.Add(classBreakCap1)
                ' Reads the "population" field. This same instance is reused in threshold_0, so
                ' city points look identical in both zoom ranges.
                Dim renderer1_25 As New SymbolClassBreakRenderer("population", classBreCollection1)
                threshold_125.SymbolRenderers.Add(renderer1_25)

                Dim labelValues As New LabelValueCollection
                labelValues.Add(New LabelValueRenderer.LabelValue("Y", New TextSymbol(New Font("Arial", 12, FontStyle.Bold), New SolidBrush(Color.Black), 0, 0)))
                ' Values in the Capital field select the TextSymbol, and the Name field gives the
                ' label text, so only features with "Y" are labelled here.
                Dim labelRenderer1 As New LabelValueRenderer("Capital", "Name", labelValues)

                threshold_125.LabelRenderers.Add(labelRenderer1)
                'In 2500 - 0 both labels that reflect capital status and labels with names.
                Dim threshold_0 As New MapSuite.Threshold(2500, 0)
                threshold_0.SymbolRenderers.Add(renderer1_25)

                Dim labelValues2 As New LabelValueCollection
                labelValues2.Add(New LabelValueRenderer.LabelValue("Y", New TextSymbol(New Font("Arial", 12, FontStyle.Bold), New SolidBrush(Color.Black), 0, 0)))
                ' The "N" entry adds smaller 8pt labels for non-capitals, so capitals still stand
                ' out at 12pt.
                labelValues2.Add(New LabelValueRenderer.LabelValue("N", New TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.Black), 0, 0)))

                Dim labelRenderer25 As New LabelValueRenderer("Capital", "Name", labelValues2)
                threshold_0.LabelRenderers.Add(labelRenderer25)

                Layer.Thresholds.Add(threshold_125)
                Layer.Thresholds.Add(threshold_0)

        End Select
        ' The layer is added whatever its name, so the order of PrepareLayer calls decides layer
        ' indices.
        mMapEngine.Layers.Add(Layer)
    End Sub

    Private Sub mCustomPointSymbol1_CustomDraw(ByVal g As System.Drawing.Graphics, ByVal PointF As System.Drawing.PointF, ByVal PointSymbol As MapSuite.PointSymbol) Handles mCustomPointSymbol1.CustomDraw
        DrawCustomPointSymbol(g, PointF, 10)
    End Sub

    Private Sub mCustomPointSymbol2_CustomDraw(ByVal g As System.Drawing.Graphics, ByVal PointF As System.Drawing.PointF, ByVal PointSymbol As MapSuite.PointSymbol) Handles mCustomPointSymbol2.CustomDraw
        DrawCustomPointSymbol(g, PointF, 12)
    End Sub

    Private Sub mCustomPointSymbol3_CustomDraw(ByVal g As System.Drawing.Graphics, ByVal PointF As System.Drawing.PointF, ByVal PointSymbol As MapSuite.PointSymbol) Handles mCustomPointSymbol3.CustomDraw
        DrawCustomPointSymbol(g, PointF, 14)
    End Sub

    Private Sub mCustomPointSymbol4_CustomDraw(ByVal g As System.Drawing.Graphics, ByVal PointF As System.Drawing.PointF, ByVal PointSymbol As MapSuite.PointSymbol) Handles mCustomPointSymbol4.CustomDraw
        DrawCustomPointSymbol(g, PointF, 16)
    End Sub

    Private Sub mCustomPointSymbol5_CustomDraw(ByVal g As System.Drawing.Graphics, ByVal PointF As System.Drawing.PointF, ByVal PointSymbol As MapSuite.PointSymbol) Handles mCustomPointSymbol5.CustomDraw
        DrawCustomPointSymbol(g, PointF, 18)
    End Sub

    Private Sub DrawCustomPointSymbol(ByVal g As Graphics, ByVal PointF As PointF, ByVal Size As Single)
        Dim path As New GraphicsPath
        ' Centres a Size-wide square on the point, rounding with CInt. For example, PointF (100,
        ' 50) with Size 10 gives Rectangle(95, 45, 10, 10).
        Dim rec As Rectangle = New Rectangle(CInt(PointF.X - Size / 2), CInt(PointF.Y - Size / 2), CInt(Size), CInt(Size))
        path.AddEllipse(rec)

        Dim pthGrBrush As New PathGradientBrush(path.PathPoints)

        Dim colors() As Color = {Color.Red}
        pthGrBrush.CenterColor = Color.Orange
        pthGrBrush.SurroundColors = colors
        ' Keeps the orange core small so most of the circle blends toward the red edge.
        pthGrBrush.FocusScales = New PointF(0.1, 0.1)
        g.FillEllipse(pthGrBrush, rec)
        ' The brush and path are created for every point drawn, so both are disposed here.
        pthGrBrush.Dispose()
        path.Dispose()
    End Sub

    Private Sub DrawMap()
        ' The bitmap matches the PictureBox size, so mouse pixel coordinates line up with the
        ' rendered map.
        Dim baseMap As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(baseMap)
        mMapEngine.GetMap(g, mCurrentExtent, baseMap.Width, baseMap.Height, MapSuite.Geometry.MapLengthUnits.Meter, 0)
        g.Dispose()
        ' The previous bitmap is disposed before being replaced, so each redraw does not leave an
        ' undisposed image behind.
        If Me.PictureBox1.Image IsNot Nothing Then Me.PictureBox1.Image.Dispose()
        Me.PictureBox1.Image = baseMap
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim pointR As Geometry.PointR = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        ' Panel 0 shows degrees-minutes-seconds, panel 1 world X/Y, and panel 2 the raw pixel
        ' position.
        Me.StatusBar1.Panels(0).Text = Geometry.DecimalDegrees.DecimalDegreesToDMS(pointR)
        Me.StatusBar1.Panels(1).Text = "X: " & pointR.X & "  Y: " & pointR.Y
        Me.StatusBar1.Panels(2).Text = "X: " & e.X & "  Y: " & e.Y
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Only ZI, ZO and PAN have cases here, so a click with another button pushed leaves the
        ' extent unchanged.
        For Each aToolBarButton As ToolBarButton In ToolBar1.Buttons
            If aToolBarButton.Pushed = True Then
                Select Case aToolBarButton.Text
                    Case "ZI"
                        ' Zooms by 40 around the clicked pixel, passing the control size so the
                        ' pixel can be mapped into the extent.
                        mCurrentExtent = mMapEngine.ZoomInToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                    Case "ZO"
                        mCurrentExtent = mMapEngine.ZoomOutToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                    Case "PAN"
                        mCurrentExtent = mMapEngine.CenterAt(mCurrentExtent, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                End Select
            End If
        Next
        ' Runs on every click, even when no mode is pushed, and then simply redraws the same
        ' extent.
        DrawMap()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Text
            Case "ZI"
                ' Mode buttons only mark themselves pushed, and the action happens on the next
                ' MouseDown.
                e.Button.Pushed = True
            Case "ZO"
                e.Button.Pushed = True
            Case "PAN"
                e.Button.Pushed = True
            Case "FE"
                ' Resets to the layer extent without the ScaleUp(4.0) applied at load, so this
                ' view differs from the startup view.
                mCurrentExtent = mMapEngine.Layers(1).Extent
                DrawMap()
            Case "P Left"
                ' Each pan button shifts the extent by 20 in its direction and redraws
                ' immediately.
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


        ' Clears every other button so at most one mode stays pushed. Clicking FE or a pan button
        ' also cancels the active mode.
        For Each atoolbarButton As ToolBarButton In ToolBar1.Buttons
            If Not atoolbarButton Is e.Button Then
                atoolbarButton.Pushed = False
            End If
        Next
    End Sub
#End Region

End Class
