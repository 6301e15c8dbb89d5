Imports SampleApps
Imports MapSuite.Geometry

''' <summary>Each demo opened as the menu opens it, its drawn map read back.</summary>
Public Class DemoTests

    <Fact>
    Public Sub StartUpOpensEachDemoAndCloseEndsTheProgram()
        Dim menu As StartUp = Open(Of StartUp)()
        Assert.Equal("Sample Applications", menu.Text)
        Assert.IsType(Of ValueRenderersApp)(FormOpenedBy(menu.lnkValueRenderer))
        Assert.IsType(Of ClassBreakRenderersApp)(FormOpenedBy(menu.lnkClassBreakRenderer))
        Assert.IsType(Of LayerDescriptionApp)(FormOpenedBy(menu.lnkLayerDescription))
        Assert.IsType(Of BaseSampleApp)(FormOpenedBy(menu.lnkThresholds))
        Assert.IsType(Of SimpleSample)(FormOpenedBy(menu.lnkSimpleSample))
        Assert.IsType(Of ZoomingApp)(FormOpenedBy(menu.lnkZooming))
        Assert.IsType(Of LabelValueRenderersApp)(FormOpenedBy(menu.lnkLabelValueRenderer))
        Assert.IsType(Of SymbolCollectionApp)(FormOpenedBy(menu.lnkSymbolCollections))
        Assert.IsType(Of CustomSymbolsApp)(FormOpenedBy(menu.lnkCustomRenderer))
        Assert.IsType(Of MultipleRenderers)(FormOpenedBy(menu.lnkMultipleRenderers))
        Assert.IsType(Of ShapesInfoApp)(FormOpenedBy(menu.lnkInformation))
        Assert.IsType(Of LayerInfoApp)(FormOpenedBy(menu.lnkLayerInformation))
        Assert.IsType(Of ShapesFromTable)(FormOpenedBy(menu.lnkShapesFromTable))
        Assert.IsType(Of SQLApp)(FormOpenedBy(menu.lnkSQLQuery))
        ' A closed demo is disposed, so its window handles go with it.
        Dim streetMap As Form = FormOpenedBy(menu.lnkStreetMap)
        Assert.IsType(Of StreetMapApp)(streetMap)
        Assert.True(streetMap.IsDisposed)
        Assert.IsType(Of ImageApp)(FormOpenedBy(menu.lnkImageLayer))
        Assert.IsType(Of GeoCoderApp)(FormOpenedBy(menu.lnkGeoCoder))
        menu.cmdClose.PerformClick()
        Assert.True(menu.IsDisposed)
    End Sub

    <Fact>
    Public Sub ValueRendererStylesUtahByFeature()
        Dim demo As ValueRenderersApp = Open(Of ValueRenderersApp)()
        Dim map As Image = demo.PictureBox1.Image
        Assert.True(CountOf(map, Color.Beige) > 10000)
        ' Lake, Lake Dry (the rust pebbles texture), Reservoir, Dam, Stream and Canal.
        For Each colour As Color In {Color.LightSkyBlue, Color.Sienna, Color.SeaGreen, Color.Orange, Color.DarkBlue, Color.DarkGreen}
            Assert.True(CountOf(map, colour) > 0, colour.Name)
        Next
        demo.Close()
    End Sub

    <Fact>
    Public Sub ClassBreakRendererFillsTheTractsInFiveClasses()
        Dim demo As ClassBreakRenderersApp = Open(Of ClassBreakRenderersApp)()
        For Each colour As Color In {Color.LightGoldenrodYellow, Color.LightGreen, Color.LimeGreen, Color.Green, Color.DarkGreen}
            Assert.True(CountOf(demo.PictureBox1.Image, colour) > 1000, colour.Name)
        Next
        demo.Close()
    End Sub

    <Fact>
    Public Sub LayerDescriptionDescribesTheCountiesBesideTheirMap()
        Dim demo As LayerDescriptionApp = Open(Of LayerDescriptionApp)()
        Dim text As String = demo.lblDescription.Text
        For Each line As String In {"Name: texascounties", "Records: 34", "    name", "    pop2001", "    AVG_SALE97", "Left: -106", "Right: -94", "Bottom: 26.75"}
            Assert.Contains(line, text)
        Next
        Assert.DoesNotContain("RecID", text)
        Assert.True(CountOf(demo.PictureBox1.Image, Color.LightGray) > 10000)
        demo.Close()
    End Sub

    <Fact>
    Public Sub ThresholdsBringTheLayersInAsOneZoomsInOnTheStar()
        Dim demo As BaseSampleApp = Open(Of BaseSampleApp)()
        Dim first As Image = demo.PictureBox1.Image
        Assert.True(CountOf(first, Color.LightSkyBlue) > 10000)
        Assert.True(CountOf(first, Color.LightPink) > 1000)
        ' At first only the star is red: the highways wait for their band.
        Assert.InRange(CountOf(first, Color.Red), 1, 200)

        ClickTool(demo.ToolBar1, "ZI")
        For click As Integer = 1 To 13
            Dim star As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, New PointR(-97.734, 30.284))
            MouseDownAt(demo.PictureBox1, star.X, star.Y)
            If click = 5 Then
                Assert.True(CountOf(demo.PictureBox1.Image, Color.Red) > 1000)
                Assert.Equal(0, CountOf(demo.PictureBox1.Image, Color.DarkGreen))
            End If
        Next
        Dim streets As Image = demo.PictureBox1.Image
        Assert.True(CountOf(streets, Color.DarkGreen) > 100)
        ' The black casing of the A35 streets is rounded at the ends: Guadalupe St starts at 30.26.
        Dim guadalupe As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, New PointR(-97.742, 30.26))
        Assert.True(CountIn(streets, New Rectangle(guadalupe.X - 3, guadalupe.Y + 1, 7, 3), Color.Black) > 2)
        ' The star is drawn after the layers, at the centre the clicks kept it in.
        Assert.Equal(Color.Red.ToArgb(), CType(streets, Bitmap).GetPixel(streets.Width \ 2, streets.Height \ 2).ToArgb())
        demo.Close()
    End Sub

    <Fact>
    Public Sub SimpleSampleDrawsTheWorldAndShowsTheMouseInDMS()
        Dim demo As SimpleSample = Open(Of SimpleSample)()
        Assert.True(CountOf(demo.PictureBox1.Image, Color.LightGray) > 10000)
        ' The world layer spans -141 to -35 degrees, so the middle of the map is 88 degrees west.
        MouseMoveAt(demo.PictureBox1, demo.PictureBox1.Width \ 2, demo.PictureBox1.Height \ 2)
        Assert.StartsWith("-88°00'00.00""  ", demo.lblXY.Text)
        ' A redraw releases the map it replaces.
        Dim shown As Image = demo.PictureBox1.Image
        ClickTool(demo.ToolBar1, "FE")
        Dim released As Boolean = False
        Try
            Dim width As Integer = shown.Width
        Catch ex As ArgumentException
            released = True
        End Try
        Assert.True(released)
        demo.Close()
    End Sub

    <Fact>
    Public Sub ZoomingZoomsByTheTypedPercentages()
        Dim demo As ZoomingApp = Open(Of ZoomingApp)()
        ' Utah spans five degrees across the middle row of the map at every zoom tried here.
        Dim utahWidth As Integer = StateWidthInMiddleRow(demo.PictureBox1.Image)
        demo.txtZoomInPct.Text = "50"
        demo.btnZoom.PerformClick()
        Assert.Equal(demo.PictureBox1.Width, StateWidthInMiddleRow(demo.PictureBox1.Image))
        demo.txtZoomOut.Text = "50"
        demo.btnZoomOut.PerformClick()
        Assert.InRange(StateWidthInMiddleRow(demo.PictureBox1.Image), utahWidth / 0.75 - 2, utahWidth / 0.75 + 2)
        ' A blank or wordy percentage zooms by nothing.
        demo.txtZoomInPct.Text = ""
        demo.btnZoom.PerformClick()
        demo.txtZoomOut.Text = "half"
        demo.btnZoomOut.PerformClick()
        Assert.InRange(StateWidthInMiddleRow(demo.PictureBox1.Image), utahWidth / 0.75 - 2, utahWidth / 0.75 + 2)
        demo.Close()
    End Sub

    Private Function StateWidthInMiddleRow(ByVal Map As Image) As Integer
        Return Map.Width - CountIn(Map, New Rectangle(0, Map.Height \ 2, Map.Width, 1), Color.White)
    End Function

    <Fact>
    Public Sub LabelValueRendererNamesCapitalsFirstAndAllCitiesBelowTheBand()
        Dim demo As LabelValueRenderersApp = Open(Of LabelValueRenderersApp)()
        Assert.True(CountOf(demo.PictureBox1.Image, Color.LightGreen) > 10000)
        Assert.True(NameBeside(demo, New PointR(2.35, 48.85)) > 0)
        Assert.Equal(0, NameBeside(demo, New PointR(4.83, 45.76)))

        ClickTool(demo.ToolBar1, "ZI")
        Dim lyon As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, New PointR(4.83, 45.76))
        MouseDownAt(demo.PictureBox1, lyon.X, lyon.Y)
        Assert.True(NameBeside(demo, New PointR(4.83, 45.76)) > 0)
        demo.Close()
    End Sub

    ''' <summary>Labels start at the city and run right and down; the circles are at most 18 pixels wide.</summary>
    Private Function NameBeside(ByVal Demo As LabelValueRenderersApp, ByVal City As PointR) As Integer
        Dim pixel As Point = PixelOf(Demo.PictureBox1, Demo.StatusBar1, City)
        Return CountIn(Demo.PictureBox1.Image, New Rectangle(pixel.X + 10, pixel.Y, 30, 12), Color.Black)
    End Function

    <Fact>
    Public Sub SymbolCollectionsShadowMexicoAndItsCities()
        Dim demo As SymbolCollectionApp = Open(Of SymbolCollectionApp)()
        Dim map As Image = demo.PictureBox1.Image
        Assert.True(CountOf(map, Color.LightPink) > 10000)
        Assert.True(CountOf(map, Color.LightGreen) > 20)
        Assert.True(CountOf(map, Color.Red) > 100)
        ' Below Mexico's eastern tip at (-87, 21.5) the black copy shows 3 pixels right of the pink one.
        Dim tip As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, New PointR(-87, 21.5))
        Assert.True(CountIn(map, New Rectangle(tip.X - 1, tip.Y + 3, 5, 8), Color.Black) > 15)
        demo.Close()
    End Sub

    <Fact>
    Public Sub CustomRendererDrawsThroughTheFormsHandlers()
        Dim demo As CustomSymbolsApp = Open(Of CustomSymbolsApp)()
        Dim map As Image = demo.PictureBox1.Image
        ' The gradient fill runs from pink to light green; a plain fill would leave a few colours.
        Dim colours As New HashSet(Of Integer)
        For x As Integer = 0 To map.Width - 1
            For y As Integer = 0 To map.Height - 1 Step 7
                colours.Add(CType(map, Bitmap).GetPixel(x, y).ToArgb())
            Next
        Next
        Assert.True(colours.Count > 100, colours.Count.ToString())
        ' The glow of each city is yellow about its centre.
        Dim city As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, New PointR(-100.31, 25.67))
        Dim yellow As Integer = 0
        For x As Integer = city.X - 2 To city.X + 2
            For y As Integer = city.Y - 2 To city.Y + 2
                Dim c As Color = CType(map, Bitmap).GetPixel(x, y)
                If c.R > 150 AndAlso c.R = c.G AndAlso c.B = 0 Then yellow += 1
            Next
        Next
        Assert.True(yellow > 0)
        demo.Close()
    End Sub

    <Fact>
    Public Sub MultipleRenderersSwitchesFillsAndShowsNumbers()
        Dim demo As MultipleRenderers = Open(Of MultipleRenderers)()
        ' The south-west tract: 10 percent owners (first class), 90 percent renters (above the cap).
        Dim tract As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, New PointR(-97.8275, 30.18))
        Assert.Equal(Color.LightGoldenrodYellow.ToArgb(), CType(demo.PictureBox1.Image, Bitmap).GetPixel(tract.X, tract.Y).ToArgb())
        demo.RadioBtnRenter.Checked = True
        Assert.Equal(Color.DarkGreen.ToArgb(), CType(demo.PictureBox1.Image, Bitmap).GetPixel(tract.X, tract.Y).ToArgb())
        Assert.Equal(0, CountOf(demo.PictureBox1.Image, Color.Navy))
        demo.CheckBoxNumbers.Checked = True
        Assert.True(CountOf(demo.PictureBox1.Image, Color.Navy) > 100)
        demo.CheckBoxNumbers.Checked = False
        Assert.Equal(0, CountOf(demo.PictureBox1.Image, Color.Navy))
        demo.Close()
    End Sub

    <Fact>
    Public Sub StreetMapShowsItsLayersAndTheStreetLevelBand()
        Dim demo As StreetMapApp = Open(Of StreetMapApp)()
        Dim map As Image = demo.PictureBox1.Image
        ' Water, parks, rails, point bitmaps (save.gif) and the I-35 shield.
        For Each colour As Color In {Color.LightBlue, Color.LightSeaGreen, Color.DarkGray, Color.RoyalBlue, Color.Red, Color.DarkOrange}
            Assert.True(CountOf(map, colour) > 0, colour.Name)
        Next
        Assert.Equal(0, CountOf(map, Color.WhiteSmoke))
        ' Streets come in pieces. Loop 1 is named once in the lower left quarter (its first two
        ' pieces) and again in the upper left; I-35's two pieces show one shield on the map.
        Dim named As New List(Of Boolean)
        For Each piece As PointR In {New PointR(-97.7711, 30.247), New PointR(-97.7687, 30.274), New PointR(-97.7639, 30.325)}
            Dim label As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, piece)
            named.Add(CountIn(map, New Rectangle(label.X + 8, label.Y + 6, 22, 9), Color.PaleGoldenrod) < 22 * 9)
        Next
        Assert.Equal({True, False, True}, named)
        Assert.InRange(CountOf(map, Color.Red), 1, 180)
        ' The black casing of the A35 streets is rounded at the ends: Guadalupe St starts at 30.26.
        Dim guadalupe As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, New PointR(-97.742, 30.26))
        Assert.True(CountIn(map, New Rectangle(guadalupe.X - 3, guadalupe.Y + 1, 7, 3), Color.Black) > 2)

        ClickTool(demo.ToolBar1, "ZI")
        For click As Integer = 1 To 6
            Dim street As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, New PointR(-97.745, 30.286))
            MouseDownAt(demo.PictureBox1, street.X, street.Y)
            ' At about 4 feet a pixel the map is still in the upper band: its bounds are read in feet.
            If click = 5 Then Assert.Equal(0, CountOf(demo.PictureBox1.Image, Color.WhiteSmoke))
        Next
        ' 19th St (A41) is cased black and white-smoke at street level.
        Assert.True(CountOf(demo.PictureBox1.Image, Color.WhiteSmoke) > 100)
        Assert.Equal(0, CountOf(demo.PictureBox1.Image, Color.DarkOrange))
        ' Airport Blvd shows its name and, from the shield renderer, its purple shield.
        ClickTool(demo.ToolBar1, "PAN")
        Dim airport As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, New PointR(-97.716, 30.306))
        MouseDownAt(demo.PictureBox1, airport.X, airport.Y)
        Assert.True(CountOf(demo.PictureBox1.Image, Color.Purple) > 50)
        ' The Villas' name has its mask behind it.
        Dim villas As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, New PointR(-97.745, 30.29))
        MouseDownAt(demo.PictureBox1, villas.X, villas.Y)
        Assert.True(CountOf(demo.PictureBox1.Image, Color.BlanchedAlmond) > 50)
        demo.Close()
    End Sub

    <Fact>
    Public Sub LayerInformationSelectsAndZoomsToThePickedCounty()
        Dim demo As LayerInfoApp = Open(Of LayerInfoApp)()
        Dim table As DataTable = CType(demo.DataGrid1.DataSource, DataTable)
        Dim names As New List(Of String)
        For Each row As DataRow In table.Rows
            names.Add(CStr(row("name")))
        Next
        Dim sorted As New List(Of String)(names)
        sorted.Sort(StringComparer.Ordinal)
        Assert.Equal(34, names.Count)
        Assert.Equal(sorted, names)

        For Each county As String In {"King", "Travis"}
            Dim row As Integer = names.IndexOf(county)
            demo.DataGrid1.CurrentCell = New DataGridCell(row, 0)
            ' The view is centred on the county, which its gradient fills (pink to light green).
            Dim centre As PointShape = CType(table.Rows(row)("Shape"), BaseAreaShape).Envelope.Center
            Dim shown As PointR = WorldAt(demo.PictureBox1, demo.StatusBar1, demo.PictureBox1.Width \ 2, demo.PictureBox1.Height \ 2)
            Assert.Equal(centre.X, shown.X, 1)
            Assert.Equal(centre.Y, shown.Y, 1)
            Dim fill As Color = CType(demo.PictureBox1.Image, Bitmap).GetPixel(demo.PictureBox1.Width \ 2, demo.PictureBox1.Height \ 2)
            Assert.InRange(CInt(fill.R), 144, 255)
            Assert.NotEqual(Color.LightYellow.ToArgb(), fill.ToArgb())
            Assert.True(fill.G > fill.B)
        Next
        demo.Close()
    End Sub

    <Fact>
    Public Sub ShapesFromTableDrawsEachPickedCountyAndKeepsThem()
        Dim demo As ShapesFromTable = Open(Of ShapesFromTable)()
        demo.DataGrid1.CurrentCell = New DataGridCell(3, 0)
        Dim one As Integer = CountOf(demo.PictureBox1.Image, Color.Bisque)
        Assert.True(one > 100)
        ' The other counties are drawn beneath the picks.
        Assert.True(CountOf(demo.PictureBox1.Image, Color.LightGray) > one * 10)
        demo.DataGrid1.CurrentCell = New DataGridCell(20, 0)
        Assert.InRange(CountOf(demo.PictureBox1.Image, Color.Bisque), one * 2 - 50, one * 2 + 50)
        demo.Close()
    End Sub

    <Fact>
    Public Sub SQLQueryRunsTheCannedQueriesAndReportsABadOne()
        Dim demo As SQLApp = Open(Of SQLApp)()
        Dim pink As New List(Of Integer)
        For Each expected As Integer In {34, 6, 4, 1}
            demo.cmbQuery.SelectedIndex = pink.Count
            demo.cmdExecute.PerformClick()
            Assert.Equal(expected, CType(demo.DataGrid1.DataSource, DataTable).Rows.Count)
            pink.Add(CountOf(demo.PictureBox1.Image, Color.LightPink))
        Next
        ' The counties are cells of one size, so the pink grows with the number selected.
        Assert.InRange(pink(3) * 34, pink(0) - 2000, pink(0) + 2000)
        Assert.InRange(pink(1), pink(3) * 5, pink(3) * 7)
        Assert.Equal("Select * from texascounties where name ='King'", demo.txtSQL.Text)

        demo.txtSQL.Text = "Select * from texascounties where acres > 5"
        Assert.NotNull(FormOpenedWhile(demo, AddressOf demo.cmdExecute.PerformClick))
        demo.cmbQuery.SelectedIndex = 1
        demo.cmdExecute.PerformClick()
        Assert.Equal(6, CType(demo.DataGrid1.DataSource, DataTable).Rows.Count)
        demo.Close()
    End Sub

    <Fact>
    Public Sub InformationMeasuresEachShapeInTheChosenUnits()
        ' A file of no shape type in the xml folder adds no entry.
        UseProgramFolder()
        IO.File.WriteAllText("../sampledata/xml/notes.txt", "")
        Dim demo As ShapesInfoApp
        Try
            demo = Open(Of ShapesInfoApp)()
        Finally
            IO.File.Delete("../sampledata/xml/notes.txt")
        End Try
        Assert.Equal(7, demo.ComboBoxShapes.Items.Count)
        Dim areas As Integer = 0, lines As Integer = 0, points As Integer = 0
        For shape As Integer = 0 To 6
            demo.ComboBoxShapes.SelectedIndex = shape
            Assert.Contains("°", demo.lblLocation1.Text)
            If demo.lblLength1.Text = "" Then
                areas += 1
                ' Hectares to square km, metres to kilometres.
                Dim hectares As Double = CDbl(demo.lblArea1.Text)
                Dim metres As Double = CDbl(demo.lblPerimeter1.Text)
                Assert.True(hectares > 100000 AndAlso metres > 100000)
                demo.ComboBoxAreaUnits.SelectedIndex = 9
                demo.ComboBoxLengthUnits.SelectedIndex = 6
                Assert.Equal(hectares / 100, CDbl(demo.lblArea1.Text), 0)
                Assert.Equal(metres / 1000, CDbl(demo.lblPerimeter1.Text), 0)
                demo.ComboBoxAreaUnits.SelectedIndex = 7
                demo.ComboBoxLengthUnits.SelectedIndex = 5
                Assert.Contains("°", demo.lblMinX.Text)
            ElseIf demo.lblLength1.Text <> "0" Then
                lines += 1
                Assert.Equal("0", demo.lblArea1.Text)
                Assert.True(CDbl(demo.lblLength1.Text) > 100000)
                Assert.Contains("°", demo.lblMaxY.Text)
            Else
                points += 1
                Assert.Equal("0", demo.lblArea1.Text)
            End If
        Next
        Assert.Equal({3, 2, 2}, {areas, lines, points})
        For Each colour As Color In {Color.LightBlue, Color.Red, Color.YellowGreen, Color.LightYellow}
            Assert.True(CountOf(demo.PictureBox1.Image, colour) > 50, colour.Name)
        Next
        demo.Close()
    End Sub

    <Fact>
    Public Sub ImageLayerDrawsTheRoadsOverTheImageWhereverTheMapMoves()
        Dim demo As ImageApp = Open(Of ImageApp)()
        ' The pond of the image lies at (-76.725, 42.83); a road runs along latitude 42.85.
        Dim pond As New PointR(-76.725, 42.83)
        Dim road As New PointR(-76.72, 42.85)
        For Each tool As String In {"", "ZI", "P Left", "P Up"}
            If tool = "ZI" Then
                ClickTool(demo.ToolBar1, tool)
                Dim p As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, pond)
                MouseDownAt(demo.PictureBox1, p.X, p.Y)
            ElseIf tool <> "" Then
                ClickTool(demo.ToolBar1, tool)
            End If
            Assert.Equal(Color.FromArgb(&H2A, &H5A, &H6A).ToArgb(), ColourAt(demo.PictureBox1, demo.StatusBar1, pond))
            Assert.Equal(Color.LightGoldenrodYellow.ToArgb(), ColourAt(demo.PictureBox1, demo.StatusBar1, road))
        Next
        ' Three zoom-ins on, the road runs along the middle of its grey band in the image.
        ClickTool(demo.ToolBar1, "ZI")
        For click As Integer = 1 To 2
            Dim p As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, road)
            MouseDownAt(demo.PictureBox1, p.X, p.Y)
        Next
        Assert.Equal(Color.FromArgb(200, 200, 200).ToArgb(), ColourAt(demo.PictureBox1, demo.StatusBar1, New PointR(road.X, road.Y + 0.0004)))
        Assert.Equal(Color.FromArgb(200, 200, 200).ToArgb(), ColourAt(demo.PictureBox1, demo.StatusBar1, New PointR(road.X, road.Y - 0.0004)))
        demo.Close()
    End Sub

    <Fact>
    Public Sub GeoCoderFindsAddressesAndShowsThePickedOne()
        Dim demo As GeoCoderApp = Open(Of GeoCoderApp)()
        Dim streets As New Dictionary(Of String, String) From {{"1234 Mary Street West", "Mary"}, {"1234 Alameda", "Alameda"}, {"1 Lockhert", "Lockhart"}, {"1500 heter str", "Heterick"}, {"2000 N Lamar Boulevard", "Lamar"}}
        For Each address As String In streets.Keys
            demo.cmbAddress.Text = address
            demo.cmdFind.PerformClick()
            Dim found As DataTable = CType(demo.DataGrid1.DataSource, DataTable)
            Assert.Equal(streets(address), found.Rows(0)("fename"))
            ' Picking the best candidate zooms to it: the street in red, the address in orange.
            PickFirstRow(demo.DataGrid1)
            Assert.True(CountOf(demo.PictureBox1.Image, Color.Red) > 50, address)
            Assert.True(CountOf(demo.PictureBox1.Image, Color.Orange) > 20, address)
        Next
        ' A direction counts only on its own side of the name: Lamar's prefix is N, its suffix empty.
        Dim weights As New List(Of Integer)
        For Each address As String In {"2501 N Lamar Blvd", "2501 Lamar Blvd N"}
            demo.cmbAddress.Text = address
            demo.cmdFind.PerformClick()
            weights.Add(CInt(CType(demo.DataGrid1.DataSource, DataTable).Rows(0)("MatchWeight")))
        Next
        Assert.Equal({95, 90}, weights)
        ' The address lies 50 m beside Mary St, which runs north: even numbers on its right (east),
        ' odd ones on its left (west).
        Dim sides As New List(Of Integer)
        For Each address As String In {"1234 Mary", "1235 Mary"}
            demo.cmbAddress.Text = address
            demo.cmdFind.PerformClick()
            PickFirstRow(demo.DataGrid1)
            Dim street As Point = PixelOf(demo.PictureBox1, demo.StatusBar1, New PointR(-97.73, 30.256))
            Dim east As Integer = CountIn(demo.PictureBox1.Image, New Rectangle(street.X + 3, 0, 30, demo.PictureBox1.Height), Color.Orange)
            Dim west As Integer = CountIn(demo.PictureBox1.Image, New Rectangle(street.X - 33, 0, 30, demo.PictureBox1.Height), Color.Orange)
            sides.Add(Math.Sign(east - west))
        Next
        Assert.Equal({1, -1}, sides)
        demo.cmbAddress.Text = "99 Nowhere Road"
        demo.cmdFind.PerformClick()
        Assert.Equal(0, CType(demo.DataGrid1.DataSource, DataTable).Rows.Count)
        demo.Close()
    End Sub

    ''' <summary>Picks the grid's first row anew: moving to another of its cells makes the pick count.</summary>
    Private Sub PickFirstRow(ByVal Grid As DataGrid)
        Dim column As Integer = 1
        If Grid.CurrentCell.ColumnNumber = 1 Then column = 2
        Grid.CurrentCell = New DataGridCell(0, column)
    End Sub

    ''' <summary>The toolbar and status bar every map demo shares, read through one of them.</summary>
    <Fact>
    Public Sub ToolbarMovesTheMapAndTheStatusBarReadsTheMouse()
        Dim demo As ValueRenderersApp = Open(Of ValueRenderersApp)()
        Dim map As PictureBox = demo.PictureBox1
        Dim start As PointR = WorldAt(demo, 0, 0)
        Assert.Matches("^-\d+°\d\d'\d\d\.\d\d""  \d+°", demo.StatusBar1.Panels(0).Text)
        Assert.Equal("X: 0  Y: 0", demo.StatusBar1.Panels(2).Text)

        ClickTool(demo.ToolBar1, "P Left")
        Assert.True(WorldAt(demo, 0, 0).X < start.X)
        ClickTool(demo.ToolBar1, "P Right")
        ClickTool(demo.ToolBar1, "P Up")
        Assert.True(WorldAt(demo, 0, 0).Y > start.Y)
        ClickTool(demo.ToolBar1, "P Down")
        Assert.Equal(start.X, WorldAt(demo, 0, 0).X, 6)
        Assert.Equal(start.Y, WorldAt(demo, 0, 0).Y, 6)

        ' ZI, ZO and PAN act on the next click on the map.
        Dim quarter As PointR = WorldAt(demo, map.Width \ 4, map.Height \ 4)
        ClickTool(demo.ToolBar1, "PAN")
        MouseDownAt(map, map.Width \ 4, map.Height \ 4)
        Assert.Equal(quarter.X, WorldAt(demo, map.Width \ 2, map.Height \ 2).X, 6)
        Dim width As Double = WorldAt(demo, map.Width, 0).X - WorldAt(demo, 0, 0).X
        ClickTool(demo.ToolBar1, "ZI")
        MouseDownAt(map, map.Width \ 2, map.Height \ 2)
        Assert.Equal(width * 0.6, WorldAt(demo, map.Width, 0).X - WorldAt(demo, 0, 0).X, 6)
        ClickTool(demo.ToolBar1, "ZO")
        MouseDownAt(map, map.Width \ 2, map.Height \ 2)
        Assert.Equal(width * 0.6 * 1.4, WorldAt(demo, map.Width, 0).X - WorldAt(demo, 0, 0).X, 6)
        ClickTool(demo.ToolBar1, "FE")
        Assert.Equal(start.X, WorldAt(demo, 0, 0).X, 6)
        demo.Close()
    End Sub

    ''' <summary>Moves the mouse to a pixel and reads the decimal degrees the status bar shows.</summary>
    Private Function WorldAt(ByVal Map As PictureBox, ByVal Status As StatusBar, ByVal X As Integer, ByVal Y As Integer) As PointR
        MouseMoveAt(Map, X, Y)
        Dim parts() As String = Status.Panels(1).Text.Split({"X: ", "  Y: "}, StringSplitOptions.RemoveEmptyEntries)
        Return New PointR(CDbl(parts(0)), CDbl(parts(1)))
    End Function

    Private Function WorldAt(ByVal Demo As ValueRenderersApp, ByVal X As Integer, ByVal Y As Integer) As PointR
        Return WorldAt(Demo.PictureBox1, Demo.StatusBar1, X, Y)
    End Function

    Private Function ColourAt(ByVal Map As PictureBox, ByVal Status As StatusBar, ByVal World As PointR) As Integer
        Dim pixel As Point = PixelOf(Map, Status, World)
        Return CType(Map.Image, Bitmap).GetPixel(pixel.X, pixel.Y).ToArgb()
    End Function

    ''' <summary>The pixel under a world point, worked out from what the status bar reads at two pixels.</summary>
    Private Function PixelOf(ByVal Map As PictureBox, ByVal Status As StatusBar, ByVal World As PointR) As Point
        Dim origin As PointR = WorldAt(Map, Status, 0, 0)
        Dim perPixel As Double = (WorldAt(Map, Status, 1000, 0).X - origin.X) / 1000
        Return New Point(CInt((World.X - origin.X) / perPixel), CInt((origin.Y - World.Y) / perPixel))
    End Function

End Class
