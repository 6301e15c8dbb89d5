''' <summary>
''' Builds and drives a street map viewer. On load it creates seven shapefile layers and styles each
''' one by its shape name, using one or two thresholds of symbol and label renderers. It adds them
''' to a MapSuite.MapEngine and draws the first view. All navigation shares one piece of state,
''' mCurrentExtent. Toolbar clicks either arm ZI, ZO or PAN for the next map click or change the
''' extent directly, and a mouse press on the picture box applies the armed tool at the click point.
''' Every change ends in DrawMap, and mouse moves report the pointer position in the status bar.
''' </summary>
Public Class StreetMapApp

    ''' <summary>
    ''' InitializeComponent must run before the Load handler, which uses PictureBox1, and before the
    ''' mouse and toolbar handlers run.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Required by the Windows Form Designer
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The world rectangle currently shown. Each navigation handler replaces it and DrawMap reads
    ''' it, so it must be set before the first DrawMap, which the Load handler does.
    ''' </summary>
    Private mCurrentExtent As MapSuite.Geometry.RectangleR
    ''' <summary>
    ''' Holds the layers in the order PrepareLayer adds them, and that order fixes indices such as
    ''' Layers(3).
    ''' </summary>
    Private WithEvents mMapEngine As New MapSuite.MapEngine

    ''' <summary>
    ''' The layer indices follow call order: urban 0, water 1, parks 2, rails 3, major streets 4,
    ''' streets 5, points 6. The shapefile and image paths are relative, so they resolve against the
    ''' process working directory, and New Bitmap throws if an image file is missing.
    ''' </summary>
    Private Sub StreetMapApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Urban Area
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinurban.shp"))
        'Water Bodies
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinwater.shp"))
        'Parks
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinpolys.shp"))
        'Rail Roads
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinrails.shp"))
        'Major Streets
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinmajorstreets.shp"))
        'Rest of Streets
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinstreets.shp"))
        'Malls Restaurants etc. 
        PrepareLayer(New MapSuite.Layer("..\sampledata\usa\austin\austinpoints.shp"))

        'Set the full extent for internal use
        ' Taken from Layers(3), the rails layer. Reordering or removing a PrepareLayer call above
        ' changes which layer's bounds define the starting view and the Full Extent tool.
        mCurrentExtent = mMapEngine.Layers(3).Extent

        ' LightGoldenrodYellow is also the fill of the street label mask in PrepareLayer, so
        ' masked labels blend into the canvas; change both together.
        mMapEngine.CanvasColor = Color.LightGoldenrodYellow
        DrawMap()
    End Sub

    ''' <summary>
    ''' Renders the whole map for mCurrentExtent into a new bitmap the size of PictureBox1 and swaps
    ''' it into the control.
    ''' </summary>
    Private Sub DrawMap()

        'Time to get new images
        Dim xBitMap As Bitmap
        ' A zero width or height, such as a collapsed picture box, makes the Bitmap constructor
        ' throw.
        xBitMap = New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim xGraphics As Graphics = Graphics.FromImage(xBitMap)
        ' The units are given as FeetInternationalSurvey, the same unit PrepareLayer sets as each
        ' layer's ThresholdUnit.
        mMapEngine.GetMap(xGraphics, mCurrentExtent, xBitMap.Width, xBitMap.Height, MapSuite.Geometry.MapLengthUnits.FeetInternationalSurvey, 0)
        ' The Graphics is released before the bitmap is handed to the control, while the bitmap
        ' itself lives on as the displayed image.
        xGraphics.Dispose()
        ' Disposing the previous image stops each redraw from keeping an extra bitmap alive, and
        ' it is replaced on the next line, so the control does not go on showing a disposed image.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = xBitMap
    End Sub

    ''' <summary>
    ''' Attaches style thresholds chosen by Layer.ShapeName, which the cases compare with the
    ''' shapefile base names used in the Load handler. A name matching no case is still added, with
    ''' no thresholds. Layers built with (100, 2.5) and (2.5, 0) meet at 2.5 so they can change
    ''' style there, while (100, 0) layers keep one style throughout.
    ''' </summary>
    Private Sub PrepareLayer(ByVal Layer As MapSuite.Layer)

        ' The threshold values below are read in this unit.
        Layer.ThresholdUnit = MapSuite.Geometry.ThresholdUnits.FeetInternationalSurvey

        Select Case Layer.ShapeName


            Case "austinurban"


                'All less than 10 miles, don't show labels
                Dim xThresh As New MapSuite.Threshold(100, 2.5)
                ' The alpha-zero pen draws no outline, so urban areas show only their fill. No
                ' second threshold is added, so nothing is configured for this layer below 2.5.
                Dim xSym As New MapSuite.SymbolRenderer(New MapSuite.AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New SolidBrush(Color.PaleGoldenrod)))
                ' The label text comes from each feature's Name field.
                Dim xLab As New MapSuite.LabelRenderer("Name", New MapSuite.TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.Black)))
                xThresh.SymbolRenderers.Add(xSym)
                xThresh.LabelRenderers.Add(xLab)
                Layer.Thresholds.Add(xThresh)

            ' Water has one threshold spanning 100 to 0 and no label renderer, so it keeps the
            ' same fill throughout and is never labelled.
            Case "austinwater"

                'All less than 10 miles, don't show labels
                Dim xThresh As New MapSuite.Threshold(100, 0)
                Dim xSym As New MapSuite.SymbolRenderer(New MapSuite.AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New SolidBrush(Color.LightBlue)))
                xThresh.SymbolRenderers.Add(xSym)
                Layer.Thresholds.Add(xThresh)

            Case "austinpolys"

                ''All less than 10 miles, don't show labels
                Dim xThresh As New MapSuite.Threshold(100, 2.5)

                Dim xIcons As New MapSuite.SymbolValueCollection
                ' Each entry pairs a value of the type field with an area symbol. mil uses a
                ' vertical hatch, park a tiled texture, and airport a brown outline.
                xIcons.Add(New MapSuite.SymbolValueRenderer.Value("mil", New MapSuite.AreaSymbol(New Pen(Color.Black), New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Vertical, Color.Black, Color.CadetBlue))))
                xIcons.Add(New MapSuite.SymbolValueRenderer.Value("edu", New MapSuite.AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightSeaGreen))))
                xIcons.Add(New MapSuite.SymbolValueRenderer.Value("pri", New MapSuite.AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightPink))))
                ' New Bitmap throws if the texture file is missing, which aborts the Load handler
                ' before any map is drawn.
                xIcons.Add(New MapSuite.SymbolValueRenderer.Value("park", New MapSuite.AreaSymbol(New Pen(Color.Black), New TextureBrush(New Bitmap("../sampledata/Textures/richgreenwood.bmp")))))
                xIcons.Add(New MapSuite.SymbolValueRenderer.Value("airport", New MapSuite.AreaSymbol(New Pen(Color.Brown), New SolidBrush(Color.FromArgb(222, 215, 202)))))

                'Parks
                Dim xSym As New MapSuite.SymbolValueRenderer("type", xIcons)

                'LabelValueCollection (airport has additional logic with a icon)
                Dim xLabels As New MapSuite.LabelValueCollection
                ' Only the PointSymbol is set on this text symbol, so airport polygons are
                ' labelled with the icon bitmap.
                Dim xAirPort As New MapSuite.TextSymbol()
                xAirPort.PointSymbol = New MapSuite.PointSymbol(New Bitmap("../sampledata/icons/090.bmp"))
                xLabels.Add(New MapSuite.LabelValueRenderer.LabelValue("airport", xAirPort))
                ' The label values are matched against the Type field, and airport is the only
                ' value listed.
                Dim xPolyLab As New MapSuite.LabelValueRenderer("Type", "Type", xLabels)

                Dim xSymbols As New MapSuite.SymbolCollection
                xSymbols.Add(xIcons.Item(4).Symbols.Item(0))
                xSymbols.Add(xAirPort.PointSymbol)

                xThresh.LabelRenderers.Add(xPolyLab)
                xThresh.SymbolRenderers.Add(xSym)

                'We have the labels now for below 10 miles
                Dim xThresh2 As New MapSuite.Threshold(2.5, 0)
                Dim xCol As New MapSuite.TextSymbolCollection
                xCol.Add(New MapSuite.TextSymbol(New Font("Arial", 12, FontStyle.Bold), New SolidBrush(Color.Black)))
                ' The second symbol repeats the text in Gainsboro, offset by -2, -2 from the black
                ' copy, giving each name a two-tone shifted look.
                xCol.Add(New MapSuite.TextSymbol(New Font("Arial", 12, FontStyle.Bold), New SolidBrush(Color.Gainsboro), -2, -2))
                xThresh2.LabelRenderers.Add(New MapSuite.LabelRenderer("landname", xCol))
                xThresh2.SymbolRenderers.Add(xSym)

                Layer.Thresholds.Add(xThresh)
                Layer.Thresholds.Add(xThresh2)

            Case "austinmajorstreets"

                ' Major streets have only this 100 to 2.5 threshold.
                Dim xThresh As New MapSuite.Threshold(100, 2.5)

                Dim xSym As New MapSuite.SymbolRenderer(New MapSuite.LineSymbol(New Pen(Color.Black)))
                xThresh.SymbolRenderers.Add(xSym)

                Dim xLab As New MapSuite.LabelRenderer
                Dim xTxt As New MapSuite.TextSymbol

                xLab.Active = True
                xLab.TextFieldName = "Hwyname"
                With xTxt
                    .Font = New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point)
                    .Brush = New SolidBrush(Color.Black)
                    .XOffset = 0
                    ' YOffset 5 moves the highway name off the line it labels.
                    .YOffset = 5
                End With
                xLab.Symbols.Add(xTxt)
                xThresh.LabelRenderers.Add(xLab)
                xThresh.DefaultLabeler.AllowDuplicateInQuadrant = False
                Layer.Thresholds.Add(xThresh)

            ' Streets stack several SymbolValueRenderers on the cfcc field. For one value, each
            ' later renderer draws a narrower line over the earlier ones, giving cased roads.
            Case "austinstreets"

                'Less than 10 miles
                Dim xThresh As New MapSuite.Threshold(100, 2.5)

                'Streets

                Dim xCFCCs As New MapSuite.SymbolValueCollection
                Dim a11 As New Pen(Color.Black, 10)
                a11.EndCap = Drawing2D.LineCap.Round
                ' Round caps round off segment ends, so adjoining wide segments meet without
                ' square corners.
                a11.StartCap = Drawing2D.LineCap.Round
                xCFCCs.Add(New MapSuite.SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(a11)))
                ' One pen serves four values, so they share width and colour, and changing a3X
                ' changes all four.
                Dim a3X As New Pen(Color.Black, 6)
                a3X.EndCap = Drawing2D.LineCap.Round
                a3X.StartCap = Drawing2D.LineCap.Round
                xCFCCs.Add(New MapSuite.SymbolValueRenderer.Value("A25", New MapSuite.LineSymbol(a3X)))
                xCFCCs.Add(New MapSuite.SymbolValueRenderer.Value("A21", New MapSuite.LineSymbol(a3X)))
                xCFCCs.Add(New MapSuite.SymbolValueRenderer.Value("A35", New MapSuite.LineSymbol(a3X)))
                xCFCCs.Add(New MapSuite.SymbolValueRenderer.Value("A31", New MapSuite.LineSymbol(a3X)))
                Dim xSym As New MapSuite.SymbolValueRenderer("cfcc", xCFCCs)

                Dim xCFCCs2 As New MapSuite.SymbolValueCollection
                Dim xFirst As New Pen(Color.DarkOrange, 8)
                xFirst.EndCap = Drawing2D.LineCap.Round
                xFirst.StartCap = Drawing2D.LineCap.Round

                Dim xSecond As New Pen(Color.Orange, 4)
                xSecond.EndCap = Drawing2D.LineCap.Round
                xSecond.StartCap = Drawing2D.LineCap.Round

                Dim xThird As New Pen(Color.Yellow, 3)
                xThird.EndCap = Drawing2D.LineCap.Round
                xThird.StartCap = Drawing2D.LineCap.Round

                ' The colour layer draws A11 in dark orange 8, A25, A21 and A35 in orange 4, and
                ' A31 in yellow 3, each inside its black casing from xSym.
                xCFCCs2.Add(New MapSuite.SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(xFirst)))
                xCFCCs2.Add(New MapSuite.SymbolValueRenderer.Value("A25", New MapSuite.LineSymbol(xSecond)))
                xCFCCs2.Add(New MapSuite.SymbolValueRenderer.Value("A21", New MapSuite.LineSymbol(xSecond)))
                xCFCCs2.Add(New MapSuite.SymbolValueRenderer.Value("A35", New MapSuite.LineSymbol(xSecond)))
                xCFCCs2.Add(New MapSuite.SymbolValueRenderer.Value("A31", New MapSuite.LineSymbol(xThird)))

                Dim xSym2 As New MapSuite.SymbolValueRenderer("cfcc", xCFCCs2)

                Dim xCFCCs3 As New MapSuite.SymbolValueCollection
                ' A thin black line drawn last, and only for A11.
                xCFCCs3.Add(New MapSuite.SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(New Pen(Color.Black))))
                Dim xSym3 As New MapSuite.SymbolValueRenderer("cfcc", xCFCCs3)


                ' Worked example above 2.5: A11 gets black 10, then dark orange 8, then black 1,
                ' so a centre line sits inside an orange band with a black edge. A31 gets black 6,
                ' then yellow 3.
                xThresh.SymbolRenderers.Add(xSym)
                xThresh.SymbolRenderers.Add(xSym2)
                xThresh.SymbolRenderers.Add(xSym3)

                'Labels

                Dim xLabels As New MapSuite.LabelValueCollection
                ' Transparent brushes hide the street name text itself, so these labels show only
                ' the shield icon set on each symbol.
                Dim xLabSym As New MapSuite.TextSymbol(New Font("Arial", 12, FontStyle.Regular), New SolidBrush(Color.Transparent))
                Dim xLabSym2 As New MapSuite.TextSymbol(New Font("Arial", 12, FontStyle.Regular), New SolidBrush(Color.Transparent))
                Dim xLabSym3 As New MapSuite.TextSymbol(New Font("Arial", 12, FontStyle.Regular), New SolidBrush(Color.Transparent))
                Dim xLabSym4 As New MapSuite.TextSymbol(New Font("Arial", 12, FontStyle.Regular), New SolidBrush(Color.Transparent))
                Dim xLabSym5 As New MapSuite.TextSymbol(New Font("Arial", 12, FontStyle.Regular), New SolidBrush(Color.Transparent))

                xLabSym.PointSymbol = New MapSuite.PointSymbol(New Bitmap("../sampledata/icons/35IH.gif"))
                ' The values are written exactly as given here, including the doubled spaces, and
                ' are compared with the Name field.
                xLabels.Add(New MapSuite.LabelValueRenderer.LabelValue("I-35", xLabSym))

                xLabSym2.PointSymbol = New MapSuite.PointSymbol(New Bitmap("../sampledata/icons/1Road.gif"))
                xLabels.Add(New MapSuite.LabelValueRenderer.LabelValue("Mo-Pac  Expy", xLabSym2))

                xLabSym3.PointSymbol = New MapSuite.PointSymbol(New Bitmap("../sampledata/icons/183Road.gif"))
                ' xLabSym3 is shared by four road names, so all four show the same icon.
                xLabels.Add(New MapSuite.LabelValueRenderer.LabelValue("Anderson  Ln", xLabSym3))
                xLabels.Add(New MapSuite.LabelValueRenderer.LabelValue("United States Highway 183", xLabSym3))
                xLabels.Add(New MapSuite.LabelValueRenderer.LabelValue("Ed Bluestein  Blvd", xLabSym3))
                xLabels.Add(New MapSuite.LabelValueRenderer.LabelValue("Bastrop  Hwy", xLabSym3))

                xLabSym4.PointSymbol = New MapSuite.PointSymbol(New Bitmap("../sampledata/icons/290Road.gif"))
                xLabels.Add(New MapSuite.LabelValueRenderer.LabelValue("United States Highway 290", xLabSym4))

                xLabSym5.PointSymbol = New MapSuite.PointSymbol(New Bitmap("../sampledata/icons/111Road.gif"))
                xLabels.Add(New MapSuite.LabelValueRenderer.LabelValue("Airport  Blvd", xLabSym5))

                Dim xLabelRenderer As New MapSuite.LabelValueRenderer("Name", "Name", xLabels)
                xThresh.LabelRenderers.Add(xLabelRenderer)
                'Set label duplication
                xThresh.DefaultLabeler.AllowDuplicate = False
                xThresh.DefaultLabeler.Randomize = True

                ' The upper threshold is added before the lower one is built, and xLabelRenderer
                ' is reused by the lower one below.
                Layer.Thresholds.Add(xThresh)

                'Less than 1 miles
                Dim xThresh2 As New MapSuite.Threshold(2.5, 0)

                'Streets

                Dim xCFCCs12 As New MapSuite.SymbolValueCollection
                ' This gives a black 5 base line for A35 through A64, and the next renderers draw
                ' colour over some of these values.
                Dim aBast As New Pen(Color.Black, 5)
                aBast.EndCap = Drawing2D.LineCap.Round
                aBast.StartCap = Drawing2D.LineCap.Round
                xCFCCs12.Add(New MapSuite.SymbolValueRenderer.Value("A35", New MapSuite.LineSymbol(aBast)))
                xCFCCs12.Add(New MapSuite.SymbolValueRenderer.Value("A31", New MapSuite.LineSymbol(aBast)))
                xCFCCs12.Add(New MapSuite.SymbolValueRenderer.Value("A41", New MapSuite.LineSymbol(aBast)))
                xCFCCs12.Add(New MapSuite.SymbolValueRenderer.Value("A51", New MapSuite.LineSymbol(aBast)))
                xCFCCs12.Add(New MapSuite.SymbolValueRenderer.Value("A74", New MapSuite.LineSymbol(aBast)))
                xCFCCs12.Add(New MapSuite.SymbolValueRenderer.Value("A63", New MapSuite.LineSymbol(aBast)))
                xCFCCs12.Add(New MapSuite.SymbolValueRenderer.Value("A64", New MapSuite.LineSymbol(aBast)))
                Dim xSym12 As New MapSuite.SymbolValueRenderer("cfcc", xCFCCs12)

                Dim xCFCCs22 As New MapSuite.SymbolValueCollection
                Dim xThird2 As New Pen(Color.WhiteSmoke, 3)
                xThird2.EndCap = Drawing2D.LineCap.Round
                xThird2.StartCap = Drawing2D.LineCap.Round

                Dim xSecond2 As New Pen(Color.Orange, 3)
                xSecond2.EndCap = Drawing2D.LineCap.Round
                xSecond2.StartCap = Drawing2D.LineCap.Round

                Dim xFirst2 As New Pen(Color.Yellow, 3)
                xFirst2.EndCap = Drawing2D.LineCap.Round
                xFirst2.StartCap = Drawing2D.LineCap.Round

                ' Worked example below 2.5: A35 becomes black 5 then orange 3, A31 black 5 then
                ' yellow 3, A41 black 5 then whitesmoke 3. A51 and A74 stay plain black 5 because
                ' no later collection lists them.
                xCFCCs22.Add(New MapSuite.SymbolValueRenderer.Value("A35", New MapSuite.LineSymbol(xSecond2)))
                xCFCCs22.Add(New MapSuite.SymbolValueRenderer.Value("A31", New MapSuite.LineSymbol(xFirst2)))
                xCFCCs22.Add(New MapSuite.SymbolValueRenderer.Value("A41", New MapSuite.LineSymbol(xThird2)))
                Dim xSym22 As New MapSuite.SymbolValueRenderer("cfcc", xCFCCs22)

                Dim xCFCCs32 As New MapSuite.SymbolValueCollection
                Dim aBast3 As New Pen(Color.Black, 10)
                aBast3.EndCap = Drawing2D.LineCap.Round
                aBast3.StartCap = Drawing2D.LineCap.Round

                Dim xThird23 As New Pen(Color.Black, 6)
                xThird23.EndCap = Drawing2D.LineCap.Round
                xThird23.StartCap = Drawing2D.LineCap.Round

                ' A11, A25 and A21 get their black casing here, 10 and 6 wide, and xSym4 then
                ' colours them. A11 ends as black 10, dark orange 8, black 1.
                xCFCCs32.Add(New MapSuite.SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(aBast3)))
                xCFCCs32.Add(New MapSuite.SymbolValueRenderer.Value("A25", New MapSuite.LineSymbol(xThird23)))
                xCFCCs32.Add(New MapSuite.SymbolValueRenderer.Value("A21", New MapSuite.LineSymbol(xThird23)))
                Dim xSym32 As New MapSuite.SymbolValueRenderer("cfcc", xCFCCs32)

                Dim xCFCCs4 As New MapSuite.SymbolValueCollection
                Dim xFirst4 As New Pen(Color.DarkOrange, 8)
                xFirst4.EndCap = Drawing2D.LineCap.Round
                xFirst4.StartCap = Drawing2D.LineCap.Round

                Dim xSecond4 As New Pen(Color.Orange, 4)
                xSecond4.EndCap = Drawing2D.LineCap.Round
                xSecond4.StartCap = Drawing2D.LineCap.Round

                xCFCCs4.Add(New MapSuite.SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(xFirst4)))
                xCFCCs4.Add(New MapSuite.SymbolValueRenderer.Value("A25", New MapSuite.LineSymbol(xSecond4)))
                xCFCCs4.Add(New MapSuite.SymbolValueRenderer.Value("A21", New MapSuite.LineSymbol(xSecond4)))
                ' A63 and A64 get green and blue 3-wide lines over the black 5 from xSym12.
                xCFCCs4.Add(New MapSuite.SymbolValueRenderer.Value("A63", New MapSuite.LineSymbol(New Pen(Color.LightGreen, 3))))
                xCFCCs4.Add(New MapSuite.SymbolValueRenderer.Value("A64", New MapSuite.LineSymbol(New Pen(Color.LightBlue, 3))))

                Dim xSym4 As New MapSuite.SymbolValueRenderer("cfcc", xCFCCs4)

                Dim xCFCCs6 As New MapSuite.SymbolValueCollection
                xCFCCs6.Add(New MapSuite.SymbolValueRenderer.Value("A11", New MapSuite.LineSymbol(New Pen(Color.Black))))
                Dim xSym6 As New MapSuite.SymbolValueRenderer("cfcc", xCFCCs6)

                'Labels
                Dim xLabels2 As New MapSuite.LabelRenderer
                xLabels2.Active = True
                xLabels2.TextFieldName = "name"
                Dim xLabSym12 As New MapSuite.TextSymbol
                With xLabSym12
                    .HasMask = True
                    ' The mask fill matches the canvas colour set in the Load handler, so each
                    ' name sits on a background-coloured patch that hides the lines beneath it.
                    .Mask = New MapSuite.AreaSymbol(New Pen(Color.FromArgb(0, 0, 0, 0)), New SolidBrush(Color.LightGoldenrodYellow))
                    .Font = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
                    .Brush = New SolidBrush(Color.Black)
                    ' XOffset 9 shifts the name sideways from its anchor.
                    .XOffset = 9
                    .YOffset = 0
                End With
                xLabels2.Symbols.Add(xLabSym12)

                xThresh2.LabelRenderers.Add(xLabels2)
                ' The shield-icon renderer from the upper threshold is added again, so shields
                ' appear on both sides of 2.5.
                xThresh2.LabelRenderers.Add(xLabelRenderer)

                xThresh2.SymbolRenderers.Add(xSym12)
                xThresh2.SymbolRenderers.Add(xSym22)
                xThresh2.SymbolRenderers.Add(xSym32)
                xThresh2.SymbolRenderers.Add(xSym4)
                xThresh2.SymbolRenderers.Add(xSym6)

                'Set label duplication
                xThresh2.DefaultLabeler.AllowDuplicate = False
                xThresh2.DefaultLabeler.Randomize = True

                Layer.Thresholds.Add(xThresh2)

            Case "austinrails"

                ' Rails have one threshold from 100 to 0 and no labels.
                Dim xThresh As New MapSuite.Threshold(100, 0)
                Dim xPen As New Pen(Color.DarkGray, 2)
                ' The dashed dark gray pen sets rails apart from the solid street lines.
                xPen.DashStyle = Drawing2D.DashStyle.Dash
                Dim xSym2 As New MapSuite.SymbolRenderer(New MapSuite.LineSymbol(xPen))
                xThresh.SymbolRenderers.Add(xSym2)
                Layer.Thresholds.Add(xThresh)

            Case "austinpoints"

                Dim xThresh As New MapSuite.Threshold(100, 2.5)

                Dim xCol As New MapSuite.SymbolValueCollection
                ' Bitmap-style point symbols draw the loaded image at each point.
                Dim xS1 As New MapSuite.PointSymbol(MapSuite.PointStyleEnum.BitMap)
                xS1.BitMap = New Bitmap("../sampledata/Textures/greendot.gif")

                Dim xS2 As New MapSuite.PointSymbol(MapSuite.PointStyleEnum.BitMap)
                xS2.BitMap = New Bitmap("../sampledata/Textures/save.gif")

                Dim xS3 As New MapSuite.PointSymbol(MapSuite.PointStyleEnum.BitMap)
                xS3.BitMap = New Bitmap("../sampledata/Textures/greenstar.gif")

                ' retail points use greendot.gif and apartments use save.gif.
                xCol.Add(New MapSuite.SymbolValueRenderer.Value("retail", xS1))
                xCol.Add(New MapSuite.SymbolValueRenderer.Value("apartments", xS2))

                Dim xSym As New MapSuite.SymbolValueRenderer("type", xCol)
                xThresh.SymbolRenderers.Add(xSym)
                xThresh.LabelRenderers.Add(New MapSuite.LabelRenderer("Name", New MapSuite.TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.Black), 0, 0)))
                Layer.Thresholds.Add(xThresh)

                ' Below 2.5 the symbols stay the same because xSym is reused, while the labels
                ' gain a mask and a dark green copy offset by -1, -1.
                Dim xThresh2 As New MapSuite.Threshold(2.5, 0)
                Dim xCol2 As New MapSuite.TextSymbolCollection
                xCol2.Add(New MapSuite.TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.Black), 0, 0))
                xCol2.Add(New MapSuite.TextSymbol(New Font("Arial", 8, FontStyle.Bold), New SolidBrush(Color.DarkGreen), -1, -1))
                ' Only the first text symbol gets the black-outlined almond mask.
                xCol2.Item(0).HasMask = True
                xCol2.Item(0).Mask = New MapSuite.AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.BlanchedAlmond))
                xThresh2.LabelRenderers.Add(New MapSuite.LabelRenderer("Name", xCol2))

                xThresh2.SymbolRenderers.Add(xSym)

                Layer.Thresholds.Add(xThresh2)

        End Select


        ' Adding the layer after styling fixes its index, so the Load handler's call order decides
        ' what Layers(3) is.
        mMapEngine.Layers.Add(Layer)
    End Sub

    ''' <summary>
    ''' Writes three status panels on every move: panel 0 holds the DMS form of the world point,
    ''' panel 1 the raw world X and Y, and panel 2 the pixel position. StatusBar1 therefore needs at
    ''' least three panels.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' The picture box size is passed so that the conversion uses the same pixel dimensions
        ' DrawMap renders at.
        Dim worldPoint As MapSuite.Geometry.PointR = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        'Show both coordinate formats
        StatusBar1.Panels.Item(0).Text = MapSuite.Geometry.DecimalDegrees.DecimalDegreesToDMS(worldPoint)
        StatusBar1.Panels.Item(1).Text = "X: " & worldPoint.X & "  Y: " & worldPoint.Y
        StatusBar1.Panels.Item(2).Text = "X: " & e.X & "  Y: " & e.Y
    End Sub

    ''' <summary>
    ''' Applies whichever tool button is pushed, using the click point. The toolbar handler leaves
    ''' at most one button pushed, and with none pushed the map is simply redrawn at the same
    ''' extent.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        For Each t As ToolBarButton In ToolBar1.Buttons

            'Make sure the button is selected first.
            If t.Pushed = True Then
                'Determine the selection.
                Select Case t.Text
                    Case "ZI"
                        ' Zooms by factor 40 about the clicked pixel, using the current picture
                        ' box size to place it.
                        mCurrentExtent = mMapEngine.ZoomInToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)

                    Case "ZO"
                        mCurrentExtent = mMapEngine.ZoomOutToCenter(mCurrentExtent, 40, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)

                    Case "PAN"
                        ' CenterAt returns a new extent centred on the clicked pixel.
                        mCurrentExtent = mMapEngine.CenterAt(mCurrentExtent, New PointF(e.X, e.Y), PictureBox1.Width, PictureBox1.Height)

                End Select

            End If


        Next
        'Update the map 
        DrawMap()

    End Sub

    ''' <summary>
    ''' ZI, ZO and PAN only arm a tool for the next map click, while FE and the four pan buttons
    ''' change the extent and redraw at once.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        'Determine the selection.
        Select Case e.Button.Text
            Case "ZI"
                e.Button.Pushed = True
            Case "ZO"
                e.Button.Pushed = True
            Case "PAN"
                e.Button.Pushed = True
            Case "FE"
                Dim tmpFullExt As MapSuite.Geometry.RectangleR
                ' The full extent comes from the rails layer bounds with ScaleDown(20) applied,
                ' unlike the startup view, which uses those bounds unchanged.
                tmpFullExt = mMapEngine.Layers(3).Extent
                tmpFullExt.ScaleDown(20)
                mCurrentExtent = tmpFullExt
                DrawMap()

            Case "P Left"
                ' Each pan button moves the current extent by 20 in its direction and redraws
                ' straight away.
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, MapSuite.PanDirection.Left, 20, 0)
                DrawMap()

            Case "P Right"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, MapSuite.PanDirection.Right, 20, 0)
                DrawMap()

            Case "P Up"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, MapSuite.PanDirection.Up, 20, 0)
                DrawMap()

            Case "P Down"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, MapSuite.PanDirection.Down, 20, 0)
                DrawMap()
        End Select
        Dim mButton As ToolBarButton

        ' Every other button is released on any click, so pressing FE or a pan button also disarms
        ' a zoom or pan tool.
        For Each mButton In ToolBar1.Buttons

            'Unselect any buttons that have previously been selected.
            If mButton IsNot e.Button Then
                mButton.Pushed = False
            End If

        Next

    End Sub

End Class
