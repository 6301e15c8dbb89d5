' Displays Austin census tracts from a shapefile in a MapSuite MapEngine, shading each tract by
' owner or renter percentage and optionally labelling its unit counts. PrepareLayer builds every
' renderer once and keeps it in a field. The radio buttons and checkbox then swap those same
' instances in and out of the first threshold of the first layer. Every change ends in DrawMap,
' which renders mCurrentExtent into a new bitmap. Toolbar buttons either arm a mode that the next
' mouse down applies, or replace mCurrentExtent directly.
Imports MapSuite
Imports MapSuite.Geometry

Public Class MultipleRenderers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These renderers are created once and reused, so handlers add and remove the same instances
    ''' instead of building new ones.
    ''' </summary>
    Private mClassBreakRendererOwner As SymbolClassBreakRenderer
    Private mClassBreakRendererRenter As SymbolClassBreakRenderer
    Private mLabelRendererRentedUnits As LabelRenderer
    Private mLabelRendererOwnedUnits As LabelRenderer
    Private mLabelRendererTotalUnits As LabelRenderer
    Private mMapEngine As New MapSuite.MapEngine
    ''' <summary>
    ''' The world rectangle on screen; each navigation step replaces it, and DrawMap reads it.
    ''' </summary>
    Private mCurrentExtent As RectangleR

    Private Sub MultipleRenderersApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrepareLayer(New Layer("..\sampledata\usa\austin\austintracts.shp"))
        DrawMap()
    End Sub

    Private Sub PrepareLayer(ByVal Layer As Layer)
        Layer.ThresholdUnit = ThresholdUnits.Miles

        ' Only this branch adds a threshold, and the handlers below index Thresholds(0) of
        ' Layers(0), so they depend on the austintracts layer being loaded first.
        Select Case Layer.ShapeName
            Case "austintracts"
                Dim tmpThreshold As New Threshold(10000)
                Dim tmpClassBreaks As New SymbolClassBreakCollection
                ' Breaks are added in ascending order (20, 40, 60), and the cap at 80 is given two
                ' area symbols instead of one.
                tmpClassBreaks.Add(New SymbolClassBreakRenderer.ClassBreak(20, New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightGoldenrodYellow))))
                tmpClassBreaks.Add(New SymbolClassBreakRenderer.ClassBreak(40, New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightGreen))))
                tmpClassBreaks.Add(New SymbolClassBreakRenderer.ClassBreak(60, New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LimeGreen))))
                Dim tmpClassBreakCap As SymbolClassBreakRenderer.ClassBreakCap
                tmpClassBreakCap = New SymbolClassBreakRenderer.ClassBreakCap(80, New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.DarkGreen)) _
                 , New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.Green)))
                tmpClassBreaks.Add(tmpClassBreakCap)
                ' Both renderers share one break collection and differ only in the column read, so
                ' owner and renter maps use the same colour scale; editing tmpClassBreaks affects
                ' both.
                mClassBreakRendererOwner = New SymbolClassBreakRenderer("owner_per", tmpClassBreaks)
                mClassBreakRendererRenter = New SymbolClassBreakRenderer("renter_per", tmpClassBreaks)
                mLabelRendererOwnedUnits = New LabelRenderer("owner_occ", New TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.Navy)))
                mLabelRendererRentedUnits = New LabelRenderer("renter_occ", New TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.Navy)))
                ' Unlike the other two label symbols, this one takes the extra arguments 0 and
                ' -10.
                mLabelRendererTotalUnits = New LabelRenderer("hse_units", New TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.Black), 0, -10))
                ' At start only owner shading is attached, with no labels.
                tmpThreshold.SymbolRenderers.Add(mClassBreakRendererOwner)
                Layer.Thresholds.Add(tmpThreshold)
        End Select

        mMapEngine.Layers.Add(Layer)
        ' The full extent is taken after the layer is added, sized to the picture box in pixels.
        mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)
    End Sub

    ''' <summary>
    ''' Both radio buttons raise this handler, so one switch runs it for the button losing its check
    ''' and for the one gaining it. Clearing both renderer lists first means each run rebuilds the
    ''' same state and never duplicates renderers.
    ''' </summary>
    Private Sub RadioBtnRenter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBtnRenter.CheckedChanged, radioBtnOwner.CheckedChanged
        If mMapEngine.Layers.Count > 0 Then
            mMapEngine.Layers(0).Thresholds(0).SymbolRenderers.Clear()
            mMapEngine.Layers(0).Thresholds(0).LabelRenderers.Clear()
            If radioBtnOwner.Checked Then
                mMapEngine.Layers(0).Thresholds(0).SymbolRenderers.Add(mClassBreakRendererOwner)
                If CheckBoxNumbers.Checked Then
                    mMapEngine.Layers(0).Thresholds(0).LabelRenderers.Add(mLabelRendererOwnedUnits)
                    mMapEngine.Layers(0).Thresholds(0).LabelRenderers.Add(mLabelRendererTotalUnits)
                End If
            End If
            If RadioBtnRenter.Checked Then
                mMapEngine.Layers(0).Thresholds(0).SymbolRenderers.Add(mClassBreakRendererRenter)
                If CheckBoxNumbers.Checked Then
                    mMapEngine.Layers(0).Thresholds(0).LabelRenderers.Add(mLabelRendererRentedUnits)
                    mMapEngine.Layers(0).Thresholds(0).LabelRenderers.Add(mLabelRendererTotalUnits)
                End If
            End If
            DrawMap()
        End If
    End Sub

    ''' <summary>
    ''' Checking adds the label for the selected tenure plus the total units. Unchecking clears
    ''' every label renderer, since only these labels are ever added.
    ''' </summary>
    Private Sub CheckBoxNumbers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxNumbers.CheckedChanged
        If CheckBoxNumbers.Checked Then
            If radioBtnOwner.Checked Then
                mMapEngine.Layers(0).Thresholds(0).LabelRenderers.Add(mLabelRendererOwnedUnits)
            Else
                mMapEngine.Layers(0).Thresholds(0).LabelRenderers.Add(mLabelRendererRentedUnits)
            End If
            mMapEngine.Layers(0).Thresholds(0).LabelRenderers.Add(mLabelRendererTotalUnits)
        Else
            mMapEngine.Layers(0).Thresholds(0).LabelRenderers.Clear()
        End If
        DrawMap()
    End Sub

    Private Sub DrawMap()
        ' A new bitmap matching the picture box size is drawn on each call. The old image is
        ' disposed before the new one replaces it.
        Dim tmpBitmap As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim tmpGraphics As Graphics
        tmpGraphics = Graphics.FromImage(tmpBitmap)
        mMapEngine.GetMap(tmpGraphics, mCurrentExtent, tmpBitmap.Width, tmpBitmap.Height, MapLengthUnits.Miles, 0)
        tmpGraphics.Dispose()
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = tmpBitmap
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim tmpWorldCoord As PointR
        tmpWorldCoord = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        ' Panel 0 shows the world point in degrees, minutes and seconds, panel 1 shows raw world X
        ' and Y, and panel 2 shows pixel X and Y.
        StatusBar1.Panels(0).Text = DecimalDegrees.DecimalDegreesToDMS(tmpWorldCoord)
        StatusBar1.Panels(1).Text = "X: " & tmpWorldCoord.X & "  Y: " & tmpWorldCoord.Y
        StatusBar1.Panels(2).Text = "X: " & e.X & "  Y: " & e.Y
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Applies whichever of ZI, ZO or PAN is pushed at the clicked pixel. ToolBar1_ButtonClick
        ' leaves no more than one of them pushed, and the map is redrawn even if none is.
        For Each tmpToolBarButton As ToolBarButton In ToolBar1.Buttons
            If tmpToolBarButton.Pushed Then
                Select Case tmpToolBarButton.Text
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

    ''' <summary>
    ''' ZI, ZO and PAN only arm a mode for the next mouse down. FE and the four pan arrows change
    ''' the extent at once; each arrow shifts it by 20 in its compass direction.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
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
        ' Unpushing every other button keeps one active mode. Clicking FE or an arrow therefore
        ' also disarms any armed zoom or pan.
        For Each tmpToolBarButton As ToolBarButton In ToolBar1.Buttons
            If tmpToolBarButton IsNot e.Button Then tmpToolBarButton.Pushed = False
        Next
    End Sub
End Class
