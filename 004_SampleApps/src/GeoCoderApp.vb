' A Windows Forms map viewer that loads seven shapefile layers of one city, styles each with
' scale-dependent thresholds, and geocodes typed addresses against the street layer. Every view
' change flows through the shared mCurrentExtent rectangle. Load, toolbar buttons, clicks on the
' picture box and row changes in the results grid each compute a new extent and then call DrawMap,
' which renders the engine's layers and map shapes into a fresh bitmap. PrepareLayer must run for
' a layer before anything looks it up by name, because layers are keyed by their shape name when
' added. cmdFind fills the grid with geocoder results, and selecting a row zooms to that street,
' highlights it with the street layer's select symbol and drops a marker at the matched point.
Imports System.Drawing.Drawing2D
Imports MapSuite
Imports MapSuite.Geometry
Imports MapSuite.Geocoding

Partial Public Class GeoCoderApp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The engine holds every layer, its thresholds and the list of map shapes. All drawing,
    ''' coordinate conversion, zoom, pan and geocoding go through this one instance, so the form's
    ''' handlers share its state as well as mCurrentExtent.
    ''' </summary>
    Private WithEvents mMapEngine As New MapSuite.MapEngine()
    ''' <summary>
    ''' The world rectangle currently shown. Every navigation path replaces it wholesale and then
    ''' redraws, and DrawMap and the zoom and pan calls read it as their starting view. The Load
    ''' handler first sets it from a layer's extent.
    ''' </summary>
    Private mCurrentExtent As RectangleR

    ''' <summary>
    ''' InitializeComponent has to run before any handler below touches PictureBox1, ToolBar1,
    ''' StatusBar1, DataGrid1, cmbAddress or cmdFind.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Load handler: registers the seven layers, sets up the street selection style, picks the
    ''' starting extent and paints the first map.
    ''' </summary>
    Private Sub GeoCoderApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Layers enter the engine's Layers collection in this call order. The positional lookups
        ' Layers(3) below and Layers.Item(3) in the toolbar handler depend on that order, so
        ' inserting or reordering a layer here changes which extent those lines use.
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinurban.shp"))
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinwater.shp"))
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinpolys.shp"))
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinrails.shp"))
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinmajorstreets.shp"))
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinstreets.shp"))
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinpoints.shp"))
        ' The features marked later by Selects are styled with these select symbols. Clearing the
        ' list first means a selected street gets only the 4-wide red line added next, which
        ' DataGrid1_CurrentCellChanged uses to highlight a geocoded match. The lookup by
        ' "austinstreets" works only because PrepareLayer keyed the layer by its shape name.
        Me.mMapEngine.Layers.Item("austinstreets").SelectSymbols.Clear()
        Me.mMapEngine.Layers.Item("austinstreets").SelectSymbols.Add(New MapSuite.LineSymbol(New Pen(Color.Red, 4)))

        ' The starting view is the extent of the layer at position 3 in the collection. The "FE"
        ' toolbar case reads the same position, so both depend on the add order above.
        Me.mCurrentExtent = Me.mMapEngine.Layers(3).Extent


        ' This canvas colour is the same LightGoldenrodYellow used as the label mask fill on the
        ' detailed street band. As a result, masked street labels blend into the background
        ' instead of showing a box.
        Me.mMapEngine.CanvasColor = Color.LightGoldenrodYellow
        ' This is the first redraw that uses the extent chosen above, with all seven layers and
        ' their thresholds in place.
        DrawMap()
    End Sub

    ''' <summary>
    ''' Renders the current view. GetMap draws the layers onto a bitmap the size of PictureBox1, and
    ''' GetMapShapes then draws the marker list onto the same Graphics, so shapes sit on top of
    ''' every layer. Swapping the two calls would let layer fills cover the geocoding marker. Both
    ''' calls get the same extent, pixel size and length unit, so their output lines up pixel for
    ''' pixel.
    ''' </summary>
    Private Sub DrawMap()
        ' A new bitmap is made on every redraw, so a resized picture box gets a matching image the
        ' next time anything calls DrawMap. A zero width or height would make the Bitmap
        ' constructor throw.
        Dim mapBitmap As New Bitmap(Me.PictureBox1.Width, PictureBox1.Height)
        Dim mapGraphics As Graphics = Graphics.FromImage(mapBitmap)
        Me.mMapEngine.GetMap(mapGraphics, Me.mCurrentExtent, mapBitmap.Width, mapBitmap.Height, MapSuite.Geometry.MapLengthUnits.Kilometers, 0.0F)
        Me.mMapEngine.GetMapShapes(mapGraphics, Me.mCurrentExtent, mapBitmap.Width, mapBitmap.Height, MapSuite.Geometry.MapLengthUnits.Kilometers, 0.0F)
        ' The Graphics is released as soon as drawing ends. The bitmap itself stays alive because
        ' it becomes the picture box's image.
        mapGraphics.Dispose()
        ' The previous image is disposed before the new one replaces it, so each redraw frees the
        ' old bitmap's GDI memory instead of waiting for garbage collection. On the first draw
        ' there is no image, and the check skips.
        If Me.PictureBox1.Image IsNot Nothing Then Me.PictureBox1.Image.Dispose()
        Me.PictureBox1.Image = mapBitmap
    End Sub

    ''' <summary>
    ''' Attaches the styling for one layer, chosen by its ShapeName, then registers the layer under
    ''' that name and redraws. Each case builds one or two Thresholds, each holding symbol renderers
    ''' and label renderers. Where a layer has two, they cover adjoining bands, 100 down to 2.5 and
    ''' 2.5 down to 0, so its style switches when the visible map length crosses 2.5. A shape name
    ''' that matches no case gets no thresholds but is still added.
    ''' </summary>
    Private Sub PrepareLayer(ByVal Layer As Layer)
        ' The 100, 2.5 and 0 bounds given to every Threshold below are read in this unit, the
        ' visible map length.
        Layer.ThresholdUnit = ThresholdUnits.VisibleMapLengthUnit
        Dim thres As Threshold
        Dim lblRenderer As LabelRenderer
        Dim symRenderer As SymbolRenderer
        Select Case Layer.ShapeName
            Case "austinurban"

                ' Urban areas have only the band from 100 down to 2.5. Zooming in below 2.5 leaves
                ' this layer with no threshold, so both the fill and its names disappear.
                thres = New Threshold(100, 2.5)
                ' The pen colour has alpha 0, so the outline is fully transparent and only the
                ' pale fill shows. The water layer and the street label mask use the same
                ' transparent pen.
                Dim bbsRenderer As New MapSuite.SymbolRenderer(New MapSuite.AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New SolidBrush(Color.PaleGoldenrod)))
                ' Labels come from each feature's "Name" field, in 8-point bold black.
                Dim bblRenderer As New MapSuite.LabelRenderer("Name", New TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.Black)))
                thres.SymbolRenderers.Add(bbsRenderer)
                thres.LabelRenderers.Add(bblRenderer)
                Layer.Thresholds.Add(thres)

            Case "austinwater"
                ' A single band from 100 down to 0 keeps water visible at every zoom below 100. It
                ' draws a fill only, with no labels.
                thres = New Threshold(100, 0.0)
                symRenderer = New MapSuite.SymbolRenderer(New MapSuite.AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New SolidBrush(Color.LightBlue)))
                thres.SymbolRenderers.Add(symRenderer)
                Layer.Thresholds.Add(thres)
            Case "austinpolys"
                ' Land-use polygons get two bands. The upper band colours them by type and marks
                ' airports with an icon; the lower band reuses the same colouring and adds
                ' "landname" labels.
                thres = New Threshold(100, 2.5)
                ' Each Value pairs a "type" field value with the area symbol for features carrying
                ' that value. Five types have entries here, and a feature with any other type has
                ' none. Every outline is black except the airport's, which is brown.
                Dim sr As New SymbolValueCollection
                sr.Add(New SymbolValueRenderer.Value("mil", New MapSuite.AreaSymbol(New Pen(Color.Black), New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.Vertical, Color.Black, Color.CadetBlue))))
                sr.Add(New SymbolValueRenderer.Value("edu", New MapSuite.AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightSeaGreen))))
                sr.Add(New SymbolValueRenderer.Value("pri", New MapSuite.AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightPink))))
                ' The park fill is a texture tiled from a bitmap on a relative path, which
                ' resolves against the current directory. The file is opened when this case runs,
                ' so a missing texture makes the Bitmap constructor throw during Load.
                sr.Add(New SymbolValueRenderer.Value("park", New MapSuite.AreaSymbol(New Pen(Color.Black), New TextureBrush(New Bitmap("../sampledata/Textures/richgreenwood.bmp")))))
                sr.Add(New SymbolValueRenderer.Value("airport", New MapSuite.AreaSymbol(New Pen(Color.Brown), New SolidBrush(System.Drawing.Color.FromArgb(222, 215, 202)))))
                Dim ssr As New SymbolValueRenderer("type", sr)
                Dim lvc As New LabelValueCollection
                ' This TextSymbol is given only a point symbol, an icon, and no font. It is keyed
                ' to "airport" below, so airport polygons get the icon as their label.
                Dim lb As New TextSymbol
                lb.PointSymbol = New MapSuite.PointSymbol(New Bitmap("../sampledata/icons/090.bmp"))
                lvc.Add(New LabelValueRenderer.LabelValue("airport", lb))
                ' The renderer reads the "Type" field for both of its field arguments. Only a
                ' feature whose value is "airport" has an entry in lvc.
                Dim lvr As New LabelValueRenderer("Type", "Type", lvc)
                Dim sc As New SymbolCollection
                sc.Add(sr(4).Symbols(0))
                sc.Add(lb.PointSymbol)
                thres.LabelRenderers.Add(lvr)
                thres.SymbolRenderers.Add(ssr)
                ' Below 2.5 the polygons keep the same colouring, because one ssr object is added
                ' to both bands. A change to ssr therefore changes both.
                Dim thr As New Threshold(2.5, 0)
                Dim tsc As New TextSymbolCollection
                ' Two text symbols render each landname label: black text first, then Gainsboro
                ' text shifted by -2, -2. The light copy sits two units up and to the left of the
                ' dark one, leaving a dark edge below and to the right.
                tsc.Add(New TextSymbol(New Font("Arial", 12, FontStyle.Bold), New SolidBrush(Color.Black)))
                tsc.Add(New TextSymbol(New Font("Arial", 12, FontStyle.Bold), New SolidBrush(Color.Gainsboro), -2, -2))
                thr.LabelRenderers.Add(New LabelRenderer("landname", tsc))
                thr.SymbolRenderers.Add(ssr)
                ' Both bands are attached only after they are fully built, upper band first.
                Layer.Thresholds.Add(thres)
                Layer.Thresholds.Add(thr)

                'AustinMajorStreets
            Case "austinmajorstreets"
                ' Major streets have only the upper band. Below 2.5 this layer draws nothing, and
                ' the detailed street layer's lower band draws the roads at close zoom.
                thres = New Threshold(100, 2.5)
                symRenderer = New MapSuite.SymbolRenderer(New MapSuite.LineSymbol(New Pen(Color.Black)))
                thres.SymbolRenderers.Add(symRenderer)
                ' The label renderer starts empty and is filled through properties: Active is on,
                ' text comes from "Hwyname", and one 7-point black TextSymbol is offset 5 along X
                ' so the label sits beside the line.
                lblRenderer = New MapSuite.LabelRenderer()
                Dim ts As New TextSymbol()
                lblRenderer.Active = True
                lblRenderer.TextFieldName = "Hwyname"
                With ts
                    .Font = New Font("Arial", 7)
                    .Brush = New SolidBrush(Color.Black)
                    .XOffset = 5
                    .YOffset = 0
                End With
                lblRenderer.Symbols.Add(ts)
                thres.LabelRenderers.Add(lblRenderer)
                thres.DefaultLabeler.AllowDuplicateInQuadrant = False
                Layer.Thresholds.Add(thres)
            Case "austinstreets"
                ' Detailed streets are styled by the "cfcc" field in both bands. In this upper
                ' band, three value renderers are stacked: wide black casings, then narrower
                ' coloured lines, then a thin black centre line for A11. Each listed road class
                ' therefore comes out as a coloured stroke with dark edges.
                thres = New Threshold(100, 2.5)

                'symbol render 1
                'first symbolrenderer - first rule
                Dim sr As New SymbolValueCollection
                ' Round start and end caps on every pen make the ends of consecutive segments
                ' overlap as discs, so the joints between segments of one street show no gaps or
                ' notches at these widths.
                Dim pi As New Pen(System.Drawing.Color.Black, 10)
                pi.EndCap = LineCap.Round
                pi.StartCap = LineCap.Round
                sr.Add(New SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(pi)))
                ' One 6-wide pen object is shared by A25, A21, A35 and A31, so changing its width
                ' or caps changes all four.
                Dim pi15 As New Pen(System.Drawing.Color.Black, 6)
                pi15.EndCap = LineCap.Round
                pi15.StartCap = LineCap.Round
                sr.Add(New SymbolValueRenderer.Value("A25", New MapSuite.LineSymbol(pi15)))
                sr.Add(New SymbolValueRenderer.Value("A21", New MapSuite.LineSymbol(pi15)))
                sr.Add(New SymbolValueRenderer.Value("A35", New MapSuite.LineSymbol(pi15)))
                sr.Add(New SymbolValueRenderer.Value("A31", New MapSuite.LineSymbol(pi15)))

                Dim svr As New SymbolValueRenderer("cfcc", sr)

                'symbol render 2
                'second symbolrenderer - second rule
                Dim sr2 As New SymbolValueCollection
                ' Worked widths for A11 in this band: 10 black from svr, then 8 DarkOrange here,
                ' then 1 black from svr3. The orange leaves (10 − 8) / 2 = 1 unit of black on each
                ' side, and the 1-wide line runs down the middle. For A25, A21 and A35, the 4-wide
                ' orange over the 6-wide casing also leaves 1 unit on each side.
                Dim pi2 As New Pen(System.Drawing.Color.DarkOrange, 8)
                pi2.EndCap = LineCap.Round
                pi2.StartCap = LineCap.Round

                Dim pi2_2 As New Pen(System.Drawing.Color.Orange, 4)
                pi2_2.EndCap = LineCap.Round
                pi2_2.StartCap = LineCap.Round

                ' A31 gets a 3-wide yellow line over its 6-wide black casing. That leaves (6 − 3)
                ' / 2 = 1.5 units of black on each side, a heavier edge than the other classes.
                Dim pi3 As New Pen(System.Drawing.Color.Yellow, 3)
                pi3.EndCap = LineCap.Round
                pi3.StartCap = LineCap.Round

                sr2.Add(New SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(pi2)))
                sr2.Add(New SymbolValueRenderer.Value("A25", New MapSuite.LineSymbol(pi2_2)))
                sr2.Add(New SymbolValueRenderer.Value("A21", New MapSuite.LineSymbol(pi2_2)))
                sr2.Add(New SymbolValueRenderer.Value("A35", New MapSuite.LineSymbol(pi2_2)))
                sr2.Add(New SymbolValueRenderer.Value("A31", New MapSuite.LineSymbol(pi3)))

                Dim svr2 As New SymbolValueRenderer("cfcc", sr2)

                'third symbolrenderer - third rule
                Dim sr3 As New SymbolValueCollection

                ' A Pen built from a colour alone has width 1, so this third renderer draws a
                ' hairline black centre over A11 only. No other class has an entry in sr3.
                sr3.Add(New SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(New Pen(System.Drawing.Color.Black))))
                Dim svr3 As New SymbolValueRenderer("cfcc", sr3)
                ' The add order is the stacking used in this band: casings first, colours second,
                ' centre line last. Putting svr after svr2 would paint the black casing over the
                ' coloured line and hide it.
                thres.SymbolRenderers.Add(svr)
                thres.SymbolRenderers.Add(svr2)
                thres.SymbolRenderers.Add(svr3)

                ' Shield icons for named roads: each LabelValue maps one value of the "Name" field
                ' to a TextSymbol that carries only a point symbol. Streets with a matching name
                ' get the icon as their label.
                Dim lvc As New LabelValueCollection
                Dim ts As New TextSymbol
                Dim ts_1 As New TextSymbol
                Dim ts_2 As New TextSymbol
                Dim ts_3 As New TextSymbol
                Dim ts_4 As New TextSymbol

                ' The icons are loaded from files on relative paths when this case runs, so a
                ' missing file makes the Bitmap constructor throw during Load.
                ts.PointSymbol = New MapSuite.PointSymbol(New System.Drawing.Bitmap("../sampledata/icons/35IH.gif"))
                lvc.Add(New LabelValueRenderer.LabelValue("I-35", ts))

                ts_1.PointSymbol = New MapSuite.PointSymbol(New System.Drawing.Bitmap("../sampledata/icons/1Road.gif"))
                ' Keys are compared with Name field values, so the double space inside keys such
                ' as "Mo-Pac  Expy" has to appear the same way in the data for the icon to be
                ' used.
                lvc.Add(New LabelValueRenderer.LabelValue("Mo-Pac  Expy", ts_1))

                ts_2.PointSymbol = New MapSuite.PointSymbol(New System.Drawing.Bitmap("../sampledata/icons/183Road.gif"))
                ' ts_2 is referenced by four entries, so all four names show the same icon, and a
                ' change to ts_2 affects all of them.
                lvc.Add(New LabelValueRenderer.LabelValue("Anderson  Ln", ts_2))
                lvc.Add(New LabelValueRenderer.LabelValue("United States Highway 183", ts_2))
                lvc.Add(New LabelValueRenderer.LabelValue("Ed Bluestein  Blvd", ts_2))
                lvc.Add(New LabelValueRenderer.LabelValue("Bastrop  Hwy", ts_2))

                ts_3.PointSymbol = New MapSuite.PointSymbol(New System.Drawing.Bitmap("../sampledata/icons/290Road.gif"))
                lvc.Add(New LabelValueRenderer.LabelValue("United States Highway 290", ts_3))

                ts_4.PointSymbol = New MapSuite.PointSymbol(New System.Drawing.Bitmap("../sampledata/icons/111Road.gif"))
                lvc.Add(New LabelValueRenderer.LabelValue("Airport  Blvd", ts_4))
                ' The Name field supplies both the value looked up in lvc and the label field.
                ' This same lvr object is also added to the lower band, so the shields appear in
                ' both bands.
                Dim lvr As New LabelValueRenderer("Name", "Name", lvc)
                thres.LabelRenderers.Add(lvr)

                ' The lower band's labeler gets the same two settings, so the two bands label the
                ' same way.
                thres.DefaultLabeler.AllowDuplicate = False
                thres.DefaultLabeler.Randomize = True

                Layer.Thresholds.Add(thres)

                ' The lower band, from 2.5 down to 0, styles more road classes. Seven classes get
                ' a 5-wide black casing in svr0, and three of those get coloured fills in svr1.
                ' The A11, A25 and A21 classes are then redrawn over them with the upper band's
                ' widths.
                Dim thr As New Threshold(2.5, 0)
                'symbol render 1
                'first symbolrenderer - first rule
                Dim sr0 As New SymbolValueCollection
                ' pi0 is shared by all seven entries in sr0. A51 and A74 get no coloured line in
                ' any later renderer of this band, so they show only this 5-wide black line.
                Dim pi0 As New Pen(System.Drawing.Color.Black, 5)
                pi0.EndCap = LineCap.Round
                pi0.StartCap = LineCap.Round

                sr0.Add(New SymbolValueRenderer.Value("A35", New MapSuite.LineSymbol(pi0)))
                sr0.Add(New SymbolValueRenderer.Value("A31", New MapSuite.LineSymbol(pi0)))
                sr0.Add(New SymbolValueRenderer.Value("A41", New MapSuite.LineSymbol(pi0)))
                sr0.Add(New SymbolValueRenderer.Value("A51", New MapSuite.LineSymbol(pi0)))
                sr0.Add(New SymbolValueRenderer.Value("A74", New MapSuite.LineSymbol(pi0)))
                sr0.Add(New SymbolValueRenderer.Value("A63", New MapSuite.LineSymbol(pi0)))
                sr0.Add(New SymbolValueRenderer.Value("A64", New MapSuite.LineSymbol(pi0)))

                Dim svr0 As New SymbolValueRenderer("cfcc", sr0)

                'symbol render 2
                'second symbolrenderer - second rule
                Dim sr1 As New SymbolValueCollection
                ' Worked for A41: 5-wide black from svr0, then 3-wide WhiteSmoke here, which
                ' leaves (5 − 3) / 2 = 1 unit of black on each side. A35 and A31 follow the same
                ' pattern with orange and yellow, on a 5-wide casing here instead of the 6-wide
                ' one of the upper band.
                Dim pi0_1 As New Pen(System.Drawing.Color.WhiteSmoke, 3)
                pi0_1.EndCap = LineCap.Round
                pi0_1.StartCap = LineCap.Round

                Dim pi0_2 As New Pen(System.Drawing.Color.Orange, 3)
                pi0_2.EndCap = LineCap.Round
                pi0_2.StartCap = LineCap.Round

                Dim pi0_3 As New Pen(System.Drawing.Color.Yellow, 3)
                pi0_3.EndCap = LineCap.Round
                pi0_3.StartCap = LineCap.Round

                sr1.Add(New SymbolValueRenderer.Value("A35", New MapSuite.LineSymbol(pi0_2)))
                sr1.Add(New SymbolValueRenderer.Value("A31", New MapSuite.LineSymbol(pi0_3)))
                sr1.Add(New SymbolValueRenderer.Value("A41", New MapSuite.LineSymbol(pi0_1)))
                Dim svr1 As New SymbolValueRenderer("cfcc", sr1)


                'third symbolrenderer - third rule
                Dim sr0_2 As New SymbolValueCollection
                ' These 10- and 6-wide black casings for A11, A25 and A21 are added after svr1.
                ' Where a larger road crosses a minor one, they are therefore drawn over the minor
                ' road's coloured line, keeping the larger roads on top at junctions.
                Dim pi00 As New Pen(System.Drawing.Color.Black, 10)
                pi00.EndCap = LineCap.Round
                pi00.StartCap = LineCap.Round

                Dim pi00_1 As New Pen(System.Drawing.Color.Black, 6)
                pi00_1.EndCap = LineCap.Round
                pi00_1.StartCap = LineCap.Round

                sr0_2.Add(New SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(pi00)))
                sr0_2.Add(New SymbolValueRenderer.Value("A25", New MapSuite.LineSymbol(pi00_1)))
                sr0_2.Add(New SymbolValueRenderer.Value("A21", New MapSuite.LineSymbol(pi00_1)))

                Dim svr0_2 As New SymbolValueRenderer("cfcc", sr0_2)

                'fourth symbolrenderer - fourth rule
                Dim sr0_3 As New SymbolValueCollection
                ' The orange widths match the upper band: 8 over 10 for A11, and 4 over 6 for A25
                ' and A21. Each leaves one unit of black on either side.
                Dim pi11 As New Pen(System.Drawing.Color.DarkOrange, 8)
                pi11.EndCap = LineCap.Round
                pi11.StartCap = LineCap.Round

                Dim pi11_1 As New Pen(System.Drawing.Color.Orange, 4)
                pi11_1.EndCap = LineCap.Round
                pi11_1.StartCap = LineCap.Round

                sr0_3.Add(New SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(pi11)))
                sr0_3.Add(New SymbolValueRenderer.Value("A25", New MapSuite.LineSymbol(pi11_1)))
                sr0_3.Add(New SymbolValueRenderer.Value("A21", New MapSuite.LineSymbol(pi11_1)))
                ' A63 and A64 get 3-wide coloured lines over the 5-wide black casing from svr0.
                sr0_3.Add(New SymbolValueRenderer.Value("A63", New MapSuite.LineSymbol(New Pen(System.Drawing.Color.LightGreen, 3))))
                sr0_3.Add(New SymbolValueRenderer.Value("A64", New MapSuite.LineSymbol(New Pen(System.Drawing.Color.LightBlue, 3))))
                Dim svr0_3 As New SymbolValueRenderer("cfcc", sr0_3)

                'fifth symbolrenderer - fifth rule
                Dim sr4 As New SymbolValueCollection
                ' As in the upper band, a width-1 black centre line for A11 closes the stack.
                sr4.Add(New SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(New Pen(System.Drawing.Color.Black))))
                Dim svr4 As New SymbolValueRenderer("cfcc", sr4)

                ' Plain labels from the lower-case "name" field: 9-point bold black text, shifted
                ' 9 units along X. The text is drawn on a mask whose transparent outline and
                ' LightGoldenrodYellow fill match the canvas colour set in Load, so it reads over
                ' crossing lines without a visible box.
                Dim lr As New MapSuite.LabelRenderer()
                lr.Active = True
                lr.TextFieldName = "name"
                Dim ts_5 As New TextSymbol
                With ts_5
                    .HasMask = True
                    .Mask = New AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New SolidBrush(System.Drawing.Color.LightGoldenrodYellow))
                    .Font = New Font("Arial", 9, FontStyle.Bold)
                    .Brush = New SolidBrush(Color.Black)
                    .XOffset = 9
                    .YOffset = 0
                End With

                lr.Symbols.Add(ts_5)

                ' Two label renderers share this band: the plain name labels first, then lvr, the
                ' same shield renderer object used in the upper band.
                thr.LabelRenderers.Add(lr)
                thr.LabelRenderers.Add(lvr)

                ' Stacking in this band: svr0 casings, svr1 minor fills, svr0_2 major casings,
                ' svr0_3 major fills plus the A63 and A64 colours, then svr4's centre line. Moving
                ' svr0_2 ahead of svr1 would let minor fills paint over major casings at
                ' crossings.
                thr.SymbolRenderers.Add(svr0)
                thr.SymbolRenderers.Add(svr1)
                thr.SymbolRenderers.Add(svr0_2)
                thr.SymbolRenderers.Add(svr0_3)
                thr.SymbolRenderers.Add(svr4)
                thr.DefaultLabeler.AllowDuplicate = False
                thr.DefaultLabeler.Randomize = True
                ' The upper band was added earlier in this case, so the street layer now carries
                ' both bands.
                Layer.Thresholds.Add(thr)

            Case "austinrails"
                ' Rails have one band from 100 down to 0, so they appear at every zoom below 100.
                ' They are drawn as a 2-wide dark grey dashed line with no labels.
                thres = New Threshold(100, 0.0)
                Dim pi5 As New Pen(System.Drawing.Color.DarkGray, 2)
                pi5.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                Dim sr4 As New MapSuite.SymbolRenderer(New MapSuite.LineSymbol(pi5))
                thres.SymbolRenderers.Add(sr4)
                Layer.Thresholds.Add(thres)

            Case "austinpoints"

                ' Points are styled by their "type" field in both bands, through the same mSr
                ' renderer object.
                thres = New Threshold(100, 2.5)

                Dim mSvc As New SymbolValueCollection
                ' Each PointSymbol is built in image style and then given its bitmap from a
                ' relative file path. Only "retail" and "apartments" entries are added to mSvc, so
                ' points of other types get no image from this renderer.
                Dim pts As New PointSymbol(PointStyleEnum.ImageStyle)
                pts.BitMap = New System.Drawing.Bitmap("../sampledata/Textures/greendot.gif")
                Dim pts1 As New PointSymbol(PointStyleEnum.ImageStyle)
                pts1.BitMap = New System.Drawing.Bitmap("../sampledata/Textures/save.gif")
                Dim pts2 As New PointSymbol(PointStyleEnum.ImageStyle)
                pts2.BitMap = New System.Drawing.Bitmap("../sampledata/Textures/greenstar.gif")
                mSvc.Add(New SymbolValueRenderer.Value("retail", pts))
                mSvc.Add(New SymbolValueRenderer.Value("apartments", pts1))
                Dim mSr As New SymbolValueRenderer("type", mSvc)
                thres.SymbolRenderers.Add(mSr)
                ' Upper-band labels show "Name" in 8-point bold black, with zero offset.
                thres.LabelRenderers.Add(New LabelRenderer("Name", New TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.Black), 0, 0)))
                Layer.Thresholds.Add(thres)

                ' In the lower band each label is drawn twice: a black copy first, then a dark
                ' green copy shifted -1, -1. The green text sits one unit up and to the left of
                ' the black.
                Dim thf As New Threshold(2.5, 0)
                Dim txtSymblCol As New TextSymbolCollection
                txtSymblCol.Add(New TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.Black), 0, 0))
                txtSymblCol.Add(New TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.DarkGreen), -1, -1))
                ' The mask is set through index 0, the black symbol added first, which gets a box
                ' with a black border and BlanchedAlmond fill. Index 1, the green symbol, has no
                ' mask.
                txtSymblCol(0).HasMask = True
                txtSymblCol(0).Mask = New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.BlanchedAlmond))
                thf.LabelRenderers.Add(New LabelRenderer("Name", txtSymblCol))
                thf.SymbolRenderers.Add(mSr)
                Layer.Thresholds.Add(thf)

        End Select
        ' The layer is keyed by its ShapeName, and every later lookup by "austinstreets" depends
        ' on this key. Registration happens only after the thresholds are attached.
        Me.mMapEngine.Layers.Add(Layer.ShapeName, Layer)
        ' Every PrepareLayer call repaints. During Load the map is therefore drawn seven times
        ' here, plus the final call in the handler, eight times in all.
        DrawMap()
    End Sub

    ''' <summary>
    ''' Updates three status panels as the pointer moves. Panel 0 shows the world position converted
    ''' to degrees, minutes and seconds, panel 1 the raw world X and Y, and panel 2 the pixel X and
    ''' Y. The conversion is given only the pixel position and the picture box size, not
    ''' mCurrentExtent.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim worldPoint As MapSuite.Geometry.PointR = Me.mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        Me.StatusBar1.Panels.Item(0).Text = DecimalDegrees.DecimalDegreesToDMS(worldPoint)
        Me.StatusBar1.Panels.Item(1).Text = "X: " & worldPoint.X & "  Y: " & worldPoint.Y
        Me.StatusBar1.Panels.Item(2).Text = "X: " & e.X & "  Y: " & e.Y
    End Sub

    ''' <summary>
    ''' On a click in the map, the pushed mode button decides the action. "ZI" calls ZoomInToCenter
    ''' with 40, "ZO" calls ZoomOutToCenter with 40, and "PAN" calls CenterAt, each centred on the
    ''' clicked pixel. The returned extent replaces mCurrentExtent before the redraw.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' The loop checks every button. Because ButtonClick releases all but the clicked button,
        ' at most one mode button is normally pushed. A pushed button whose text matches none of
        ' the three cases does nothing here.
        For Each tlBarButton As ToolBarButton In Me.ToolBar1.Buttons
            If tlBarButton.Pushed = True Then
                Select Case tlBarButton.Text
                    Case "ZI"
                        Me.mCurrentExtent = Me.mMapEngine.ZoomInToCenter(Me.mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                    Case "ZO"
                        Me.mCurrentExtent = Me.mMapEngine.ZoomOutToCenter(Me.mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)

                    Case "PAN"
                        Me.mCurrentExtent = Me.mMapEngine.CenterAt(Me.mCurrentExtent, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)
                End Select
            End If
        Next
        ' The redraw runs after every click, even when no mode button is pushed and the extent has
        ' not changed.
        DrawMap()
    End Sub

    ''' <summary>
    ''' Toolbar handler. "ZI", "ZO" and "PAN" only set the click mode by pushing their button, while
    ''' the other cases act at once on mCurrentExtent and redraw. The loop at the end releases every
    ''' other button, so the mode buttons behave as a radio group.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Text

            Case "ZI"
                ' Pushing the button is all these cases do. The zoom or pan itself happens later
                ' in PictureBox1_MouseDown, which looks for the pushed button.
                e.Button.Pushed = True
            Case "ZO"
                e.Button.Pushed = True

            Case "PAN"
                e.Button.Pushed = True

            Case "FE"
                ' The "FE" case resets the view from the extent of the layer at position 3, the
                ' same source the Load handler uses, and applies ScaleDown with 20 before storing
                ' it. The release loop below clears every other button, so this also cancels any
                ' zoom or pan mode.
                Dim extent As RectangleR = Me.mMapEngine.Layers.Item(3).Extent
                extent.ScaleDown(20)
                mCurrentExtent = extent
                DrawMap()
            Case "P Left"
                ' Each of the four pan cases calls Pan with a direction, 20 and 0, stores the
                ' returned extent and redraws. Like "FE", they also release whichever mode button
                ' was pushed.
                Me.mCurrentExtent = Me.mMapEngine.Pan(Me.mCurrentExtent, MapSuite.PanDirection.Left, 20, 0)
                DrawMap()
            Case "P Right"
                Me.mCurrentExtent = Me.mMapEngine.Pan(Me.mCurrentExtent, MapSuite.PanDirection.Right, 20, 0)
                DrawMap()
            Case "P Up"
                Me.mCurrentExtent = Me.mMapEngine.Pan(Me.mCurrentExtent, MapSuite.PanDirection.Up, 20, 0)
                DrawMap()
            Case "P Down"
                Me.mCurrentExtent = Me.mMapEngine.Pan(Me.mCurrentExtent, MapSuite.PanDirection.Down, 20, 0)
                DrawMap()
        End Select
        'code to set down all other buttons

        For Each btn As ToolBarButton In Me.ToolBar1.Buttons
            ' Every button except the one just clicked is released.
            If btn IsNot e.Button Then
                btn.Pushed = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds an address definition on every click and runs the geocoder on the street layer with
    ''' the text in cmbAddress, showing the result table in DataGrid1. The definition holds five
    ''' address fields, each with a weight and, for three of them, a list of accepted spellings. All
    ''' of it, including several hundred FormalItem objects, is rebuilt for each search.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        Dim dd As New MapSuite.Geocoding.AddressDefinition
        ' The five fields added below weigh 5, 5, 80, 5 and 5, a total of 100. Street name alone
        ' (80) reaches the required 70, while the other four together give only 20. MaxResults
        ' caps the returned rows at 10.
        dd.RequiredMatchWeight = 70
        dd.MaxResults = 10

        dd.SetOffset(50, MapSuite.Geometry.MapLengthUnits.Kilometers, MapSuite.Geometry.MapLengthUnits.Meters)

        Dim dsource As String
        ' House numbers come from four columns, a from and a to value for each of left and right,
        ' named "fraddl", "toaddl", "fraddr" and "toaddr". This field weighs 5.
        Dim f As New LeftRightFromToHouseNumberAddressField
        f.Name = "House Number"
        f.FromLeftFieldName = "fraddl"
        f.ToLeftFieldName = "toaddl"
        f.FromRightFieldName = "fraddr"
        f.ToRightFieldName = "toaddr"
        f.MatchWeight = 5
        dd.AddressFields.Add(f)

        ' Each FormalItem maps an input spelling (first argument) to a formal value (second), so
        ' "EAST" and "E" both become "E". Every formal value in this list also appears as its own
        ' input, so an already-formal entry matches too. The suffix field below repeats the same
        ' 21 entries.
        Dim pre As New MapSuite.Geocoding.FormalAddressField
        pre.Name = "Prefix Direction"
        pre.FieldName = "fedirp"
        pre.MatchWeight = 5

        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("E", "E"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EAST", "E"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("N", "N"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NO", "N"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NORTH", "N"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NE", "NE"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NORTHEAST", "NE"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NORTHWEST", "NW"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NW", "NW"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("S", "S"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SO", "S"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SOU", "S"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SOUTH", "S"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SOUTN", "S"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SE", "SE"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SOUTHEAST", "SE"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SOUTHWEST", "SW"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SW", "SW"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("W", "W"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WEST", "W"))
        pre.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WST", "W"))


        dd.AddressFields.Add(pre)

        ' Street name carries most of the weight. MatchPercentage 80 and the StartsWith special
        ' match type govern how typed names are compared with the "fename" column.
        Dim stn As New MapSuite.Geocoding.StreeNameAddressField
        stn.Name = "Street Name"
        stn.FieldName = "fename"
        stn.MatchPercentage = 80
        stn.SpecialMatchType = MapSuite.Geocoding.StreeNameAddressField.SpecialMatchTypes.StartsWith
        stn.MatchWeight = 80
        dd.AddressFields.Add(stn)

        ' Street types map many spellings onto one formal value. For example, "AV", "AVE", "AVEN",
        ' "AVENU", "AVENUE", "AVN" and "AVNUE" all give "AVE".
        Dim stp As New MapSuite.Geocoding.FormalAddressField
        stp.Name = "Street Type"
        stp.FieldName = "fetype"
        stp.MatchWeight = 5

        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ALLEE", "ALY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ALLEY", "ALY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ALLY", "ALY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ALY", "ALY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ANEX", "ANX"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ANNEX", "ANX"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ANNX", "ANX"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ANX", "ANX"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ARC", "ARC"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ARCADE", "ARC"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("AV", "AVE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("AVE", "AVE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("AVEN", "AVE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("AVENU", "AVE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("AVENUE", "AVE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("AVN", "AVE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("AVNUE", "AVE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BAYOO", "BYU"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BAYOU", "BYU"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BCH", "BCH"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BEACH", "BCH"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BEND", "BND"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BND", "BND"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BLF", "BLF"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BLUF", "BLF"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BLUFF", "BLF"))
        ' Singular and plural forms often map to different values, such as "BLUFF" to "BLF" but
        ' "BLUFFS" to "BLFS". Some plurals collapse onto the singular instead, such as "FORESTS"
        ' to "FRST" and "LANES" to "LN".
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BLUFFS", "BLFS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BOT", "BTM"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BOTTM", "BTM"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BOTTOM", "BTM"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BTM", "BTM"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BLVD", "BLVD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BOUL", "BLVD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BOULEVARD", "BLVD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BOULV", "BLVD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BR", "BR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BRANCH", "BR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BRNCH", "BR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BRDGE", "BRG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BRG", "BRG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BRIDGE", "BRG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BRK", "BRK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BROOK", "BRK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BROOKS", "BRKS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BURG", "BG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BURGS", "BGS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BYP", "BYP"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BYPA", "BYP"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BYPAS", "BYP"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BYPASS", "BYP"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("BYPS", "BYP"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CAMP", "CP"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CMP", "CP"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CP", "CP"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CANYN", "CYN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CANYON", "CYN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CNYN", "CYN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CYN", "CYN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CAPE", "CPE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CPE", "CPE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CAUSEWAY", "CSWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CAUSWAY", "CSWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CSWY", "CSWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CEN", "CTR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CENT", "CTR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CENTER", "CTR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CENTR", "CTR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CENTRE", "CTR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CNTER", "CTR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CNTR", "CTR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CTR", "CTR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CENTERS", "CTRS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CIR", "CIR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CIRC", "CIR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CIRCL", "CIR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CIRCLE", "CIR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRCL", "CIR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRCLE", "CIR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CIRCLES", "CIRS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CLF", "CLF"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CLIFF", "CLF"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CLFS", "CLFS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CLIFFS", "CLFS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CLB", "CLB"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CLUB", "CLB"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("COMMON", "CMN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("COR", "COR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CORNER", "COR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CORNERS", "CORS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CORS", "CORS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("COURSE", "CRSE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRSE", "CRSE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("COURT", "CT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRT", "CT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CT", "CT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("COURTS", "CTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CTS", "CTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("COVE", "CV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CV", "CV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("COVES", "CVS"))
        ' Short inputs are claimed by one type each: "CK", "CR", "CREEK" and "CRK" all normalise
        ' to "CRK".
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CK", "CRK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CR", "CRK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CREEK", "CRK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRK", "CRK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRECENT", "CRES"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRES", "CRES"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRESCENT", "CRES"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRESENT", "CRES"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRSCNT", "CRES"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRSENT", "CRES"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRSNT", "CRES"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CREST", "CRST"))
        ' A formal value need not share letters with the spellings it replaces: "CROSSING",
        ' "CRSSING" and "CRSSNG" all become "XING", as does "XING" itself.
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CROSSING", "XING"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRSSING", "XING"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CRSSNG", "XING"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("XING", "XING"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CROSSROAD", "XRD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("CURVE", "CURV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DALE", "DL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DL", "DL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DAM", "DM"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DM", "DM"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DIV", "DV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DIVIDE", "DV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DV", "DV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DVD", "DV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DR", "DR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DRIV", "DR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DRIVE", "DR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DRV", "DR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("DRIVES", "DRS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EST", "EST"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ESTATE", "EST"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ESTATES", "ESTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ESTS", "ESTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXP", "EXPY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXPR", "EXPY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXPRESS", "EXPY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXPRESSWAY", "EXPY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXPW", "EXPY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXPY", "EXPY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXT", "EXT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXTENSION", "EXT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXTN", "EXT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXTNSN", "EXT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXTENSIONS", "EXTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EXTS", "EXTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FALL", "FALL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FALLS", "FLS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FLS", "FLS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FERRY", "FRY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FRRY", "FRY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FRY", "FRY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FIELD", "FLD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FLD", "FLD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FIELDS", "FLDS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FLDS", "FLDS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FLAT", "FLT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FLT", "FLT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FLATS", "FLTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FLTS", "FLTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FORD", "FRD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FRD", "FRD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FORDS", "FRDS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FOREST", "FRST"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FORESTS", "FRST"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FRST", "FRST"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FORG", "FRG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FORGE", "FRG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FRG", "FRG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FORGES", "FRGS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FORK", "FRK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FRK", "FRK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FORKS", "FRKS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FRKS", "FRKS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FORT", "FT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FRT", "FT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FT", "FT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FREEWAY", "FWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FREEWY", "FWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FRWAY", "FWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FRWY", "FWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("FWY", "FWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GARDEN", "GDN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GARDN", "GDN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GDN", "GDN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GRDEN", "GDN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GRDN", "GDN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GARDENS", "GDNS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GDNS", "GDNS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GRDNS", "GDNS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GATEWAY", "GTWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GATEWY", "GTWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GATWAY", "GTWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GTWAY", "GTWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GTWY", "GTWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GLEN", "GLN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GLN", "GLN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GLENS", "GLNS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GREEN", "GRN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GRN", "GRN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GREENS", "GRNS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GROV", "GRV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GROVE", "GRV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GRV", "GRV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("GROVES", "GRVS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HARB", "HBR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HARBOR", "HBR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HARBR", "HBR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HBR", "HBR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HRBOR", "HBR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HARBORS", "HBRS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HAVEN", "HVN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HAVN", "HVN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HVN", "HVN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HEIGHT", "HTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HEIGHTS", "HTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HGTS", "HTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HT", "HTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HTS", "HTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HIGHWAY", "HWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HIGHWY", "HWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HIWAY", "HWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HIWY", "HWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HWAY", "HWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HWY", "HWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HILL", "HL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HL", "HL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HILLS", "HLS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HLS", "HLS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HLLW", "HOLW"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HOLLOW", "HOLW"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HOLLOWS", "HOLW"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HOLW", "HOLW"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("HOLWS", "HOLW"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("INLET", "INLT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("INLT", "INLT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("IS", "IS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ISLAND", "IS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ISLND", "IS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ISLANDS", "ISS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ISLNDS", "ISS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ISS", "ISS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ISLE", "ISLE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ISLES", "ISLE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("JCT", "JCT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("JCTION", "JCT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("JCTN", "JCT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("JUNCTION", "JCT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("JUNCTN", "JCT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("JUNCTON", "JCT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("JCTNS", "JCTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("JCTS", "JCTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("JUNCTIONS", "JCTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("KEY", "KY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("KY", "KY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("KEYS", "KYS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("KYS", "KYS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("KNL", "KNL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("KNOL", "KNL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("KNOLL", "KNL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("KNLS", "KNLS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("KNOLLS", "KNLS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LAKE", "LK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LK", "LK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LAKES", "LKS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LKS", "LKS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LAND", "LAND"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LANDING", "LNDG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LNDG", "LNDG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LNDNG", "LNDG"))
        ' "LA" is accepted as a spelling of "LN", alongside "LANE", "LANES" and "LN".
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LA", "LN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LANE", "LN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LANES", "LN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LN", "LN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LGT", "LGT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LIGHT", "LGT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LIGHTS", "LGTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LF", "LF"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LOAF", "LF"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LCK", "LCK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LOCK", "LCK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LCKS", "LCKS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LOCKS", "LCKS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LDG", "LDG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LDGE", "LDG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LODG", "LDG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LODGE", "LDG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LOOP", "LOOP"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("LOOPS", "LOOP"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MALL", "MALL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MANOR", "MNR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MNR", "MNR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MANORS", "MNRS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MNRS", "MNRS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MDW", "MDW"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MEADOW", "MDW"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MDWS", "MDWS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MEADOWS", "MDWS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MEDOWS", "MDWS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MEWS", "MEWS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MILL", "ML"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ML", "ML"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MILLS", "MLS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MLS", "MLS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MISSION", "MSN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MISSN", "MSN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MSN", "MSN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MSSN", "MSN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MOTORWAY", "MTWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MNT", "MT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MOUNT", "MT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MT", "MT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MNTAIN", "MTN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MNTN", "MTN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MOUNTAIN", "MTN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MOUNTIN", "MTN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MTIN", "MTN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MTN", "MTN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MNTNS", "MTNS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("MOUNTAINS", "MTNS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NCK", "NCK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NECK", "NCK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ORCH", "ORCH"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ORCHARD", "ORCH"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ORCHRD", "ORCH"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("OVAL", "OVAL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("OVL", "OVAL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("OVERPASS", "OPAS"))
        ' "PK", "PRK" and "PARKS" all normalise to "PARK". "PARKWAY" and its other spellings map
        ' to the separate value "PKWY".
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PARK", "PARK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PK", "PARK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PRK", "PARK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PARKS", "PARK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PARKWAY", "PKWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PARKWY", "PKWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PKWAY", "PKWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PKWY", "PKWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PKY", "PKWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PARKWAYS", "PKWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PKWYS", "PKWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PASS", "PASS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PASSAGE", "PSGE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PATH", "PATH"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PATHS", "PATH"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PIKE", "PIKE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PIKES", "PIKE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PINE", "PNE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PINES", "PNES"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PNES", "PNES"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PL", "PL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PLACE", "PL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PLAIN", "PLN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PLN", "PLN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PLAINES", "PLNS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PLAINS", "PLNS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PLNS", "PLNS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PLAZA", "PLZ"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PLZ", "PLZ"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PLZA", "PLZ"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("POINT", "PT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PT", "PT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("POINTS", "PTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PTS", "PTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PORT", "PRT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PRT", "PRT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PORTS", "PRTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PRTS", "PRTS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PR", "PR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PRAIRIE", "PR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PRARIE", "PR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("PRR", "PR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RAD", "RADL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RADIAL", "RADL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RADIEL", "RADL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RADL", "RADL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RAMP", "RAMP"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RANCH", "RNCH"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RANCHES", "RNCH"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RNCH", "RNCH"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RNCHS", "RNCH"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RAPID", "RPD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RPD", "RPD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RAPIDS", "RPDS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RPDS", "RPDS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("REST", "RST"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RST", "RST"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RDG", "RDG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RDGE", "RDG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RIDGE", "RDG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RDGS", "RDGS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RIDGES", "RDGS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RIV", "RIV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RIVER", "RIV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RIVR", "RIV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RVR", "RIV"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RD", "RD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ROAD", "RD"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RDS", "RDS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ROADS", "RDS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ROUTE", "RTE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ROW", "ROW"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RUE", "RUE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("RUN", "RUN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SHL", "SHL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SHOAL", "SHL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SHLS", "SHLS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SHOALS", "SHLS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SHOAR", "SHR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SHORE", "SHR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SHR", "SHR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SHOARS", "SHRS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SHORES", "SHRS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SHRS", "SHRS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SKYWAY", "SKWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SPG", "SPG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SPNG", "SPG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SPRING", "SPG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SPRNG", "SPG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SPGS", "SPGS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SPNGS", "SPGS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SPRINGS", "SPGS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SPRNGS", "SPGS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SPUR", "SPUR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SPURS", "SPUR"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SQ", "SQ"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SQR", "SQ"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SQRE", "SQ"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SQU", "SQ"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SQUARE", "SQ"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SQRS", "SQS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SQUARES", "SQS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STA", "STA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STATION", "STA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STATN", "STA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STN", "STA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STRA", "STRA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STRAV", "STRA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STRAVE", "STRA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STRAVEN", "STRA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STRAVENUE", "STRA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STRAVN", "STRA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STRVN", "STRA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STRVNUE", "STRA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STREAM", "STRM"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STREME", "STRM"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STRM", "STRM"))
        ' "ST", "STR", "STREET" and "STRT" all become "ST", but "STREETS" maps to "STS", so
        ' singular and plural stay distinct after normalising.
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("ST", "ST"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STR", "ST"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STREET", "ST"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STRT", "ST"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("STREETS", "STS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SMT", "SMT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SUMIT", "SMT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SUMITT", "SMT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SUMMIT", "SMT"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TER", "TER"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TERR", "TER"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TERRACE", "TER"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("THROUGHWAY", "TRWY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRACE", "TRCE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRACES", "TRCE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRCE", "TRCE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRACK", "TRAK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRACKS", "TRAK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRAK", "TRAK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRK", "TRAK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRKS", "TRAK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRAFFICWAY", "TRFY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRFY", "TRFY"))
        ' "TR" maps to "TRL" together with "TRAIL", "TRAILS" and "TRLS", while "TRK" and "TRKS" go
        ' to "TRAK".
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TR", "TRL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRAIL", "TRL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRAILS", "TRL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRL", "TRL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRLS", "TRL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TUNEL", "TUNL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TUNL", "TUNL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TUNLS", "TUNL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TUNNEL", "TUNL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TUNNELS", "TUNL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TUNNL", "TUNL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TPK", "TPKE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TPKE", "TPKE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRNPK", "TPKE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TRPK", "TPKE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TURNPIKE", "TPKE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("TURNPK", "TPKE"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("UNDERPASS", "UPAS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("UN", "UN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("UNION", "UN"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("UNIONS", "UNS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VALLEY", "VLY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VALLY", "VLY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VLLY", "VLY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VLY", "VLY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VALLEYS", "VLYS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VLYS", "VLYS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VDCT", "VIA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VIA", "VIA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VIADCT", "VIA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VIADUCT", "VIA"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VIEW", "VW"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VW", "VW"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VIEWS", "VWS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VWS", "VWS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VILL", "VLG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VILLAG", "VLG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VILLAGE", "VLG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VILLG", "VLG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VILLIAGE", "VLG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VLG", "VLG"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VILLAGES", "VLGS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VLGS", "VLGS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VILLE", "VL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VL", "VL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VIS", "VIS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VIST", "VIS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VISTA", "VIS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VST", "VIS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("VSTA", "VIS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WALK", "WALK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WALKS", "WALK"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WALL", "WALL"))
        ' "WY" maps to "WAY", while "WAYS" keeps its own value "WAYS".
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WAY", "WAY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WY", "WAY"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WAYS", "WAYS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WELL", "WL"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WELLS", "WLS"))
        stp.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WLS", "WLS"))
        ' The fields enter the definition in this order: house number, prefix direction, street
        ' name, street type, then suffix direction.
        dd.AddressFields.Add(stp)

        ' The suffix direction reads "fedirs", with the same 21 variants as the prefix field,
        ' which reads "fedirp". The two lists are separate objects, so editing one does not change
        ' the other.
        Dim suf As New MapSuite.Geocoding.FormalAddressField
        suf.Name = "Suffix Direction"
        suf.FieldName = "fedirs"
        suf.MatchWeight = 5

        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("E", "E"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("EAST", "E"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("N", "N"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NO", "N"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NORTH", "N"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NE", "NE"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NORTHEAST", "NE"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NORTHWEST", "NW"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("NW", "NW"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("S", "S"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SO", "S"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SOU", "S"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SOUTH", "S"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SOUTN", "S"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SE", "SE"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SOUTHEAST", "SE"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SOUTHWEST", "SW"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("SW", "SW"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("W", "W"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WEST", "W"))
        suf.FormalItems.Add(New MapSuite.Geocoding.FormalItem("WST", "W"))


        dd.AddressFields.Add(suf)

        ' The street attributes come from an .mdb file through an OLE DB connection string. Like
        ' the shapefiles, its relative path resolves against the current working directory.
        dsource = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=..\sampledata\usa\austin\austinstreets.mdb; User Id=admin;Password=;"
        Try
            ' GeoCoderQuery runs on the layer registered as "austinstreets" and receives the typed
            ' address, the definition, the index name "GeoIndexAustin" and the connection string.
            ' Any exception it throws is shown in a message box, and the grid stays bound to its
            ' previous table.
            Dim geoCodedTable As DataTable = Me.mMapEngine.Layers.Item("austinstreets").GeoCoderQuery(Me.cmbAddress.Text, dd, "GeoIndexAustin", dsource)
            Me.DataGrid1.DataSource = geoCodedTable
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' When the user moves to a row of the result table, the view zooms to that street, highlights
    ''' it and marks the matched point. Each row is read for "BaseShape" as a MultiLine,
    ''' "RecordNumber" for selection, and "ExactPoint" as a PointShape or an empty value.
    ''' </summary>
    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged

        ' The grid's row for new entries sits after the last data row, at an index equal to
        ' Rows.Count, and holds no shape. This check skips it, so the casts below run only on
        ' result rows.
        If Me.DataGrid1.CurrentRowIndex <> CType(Me.DataGrid1.DataSource, DataTable).Rows.Count Then
            Dim myTable As DataTable = CType(Me.DataGrid1.DataSource, DataTable)
            ' The bounding envelope of the row's street shape, widened by ScaleUp with 200,
            ' becomes the new view.
            Dim selectEnvelope As RectangleR = CType(myTable.Rows(Me.DataGrid1.CurrentRowIndex)("BaseShape"), MultiLine).Envelope.ToRectangleR
            selectEnvelope.ScaleUp(200)
            Me.mCurrentExtent = selectEnvelope
            ' Deselects clears the previous highlight before Selects marks the chosen record. Only
            ' one street at a time is drawn with the red select symbol set up in Load.
            Me.mMapEngine.Layers.Item("austinstreets").Deselects()
            Me.mMapEngine.Layers.Item("austinstreets").Selects(myTable.Rows(Me.DataGrid1.CurrentRowIndex)("RecordNumber"))
            ' MapShapes is cleared on every row change, so at most one marker is on the map. A row
            ' without an exact point leaves none.
            Me.mMapEngine.MapShapes.Clear()
            ' A database null in ExactPoint becomes an empty string through ToString, so rows
            ' without a matched point skip the cast to PointShape.
            If myTable.Rows(Me.DataGrid1.CurrentRowIndex)("ExactPoint").ToString() <> "" Then
                Dim selectPoint As PointShape = CType(myTable.Rows(Me.DataGrid1.CurrentRowIndex)("ExactPoint"), PointShape)
                ' The marker is an orange custom-style point of size 12 with a 2-wide black
                ' outline. DrawMap paints it through GetMapShapes after the layers, so it sits
                ' above the highlighted street.
                Me.mMapEngine.MapShapes.Add(New PointMapShape(selectPoint, New MapSuite.PointSymbol(MapSuite.PointStyleEnum.CustomStyle, New Pen(Color.Black, 2), New SolidBrush(Color.Orange), 12)))
            End If
            ' One redraw shows the new extent, the selection and the marker together.
            DrawMap()
        End If

    End Sub
End Class
