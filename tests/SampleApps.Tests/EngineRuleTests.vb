Imports MapSuite
Imports MapSuite.Geometry

''' <summary>The rules of the engine's replacement that the map demos rest on.</summary>
Public Class EngineRuleTests

    Private Shared Function SampleLayer(ByVal File As String) As Layer
        UseProgramFolder()
        Return New Layer("..\sampledata\" & File)
    End Function

    Private Shared Function Filled(ByVal Colour As Color, ByVal Upper As Double, ByVal Lower As Double) As Threshold
        Dim threshold As New Threshold(Upper, Lower)
        threshold.SymbolRenderers.Add(New SymbolRenderer(New AreaSymbol(New Pen(Colour), New SolidBrush(Colour))))
        Return threshold
    End Function

    ''' <summary>The colour at the middle of a 100 x 100 map whose pixels are MetresPerPixel wide.</summary>
    Private Shared Function ColourAtScale(ByVal Engine As MapEngine, ByVal MetresPerPixel As Double) As Color
        ' The middle of Travis county, well inside it at every scale tried here.
        Dim half As Double = 50 * MetresPerPixel / 111320
        Dim map As New Bitmap(100, 100)
        Using g As Graphics = Graphics.FromImage(map)
            Engine.GetMap(g, New RectangleR(-97.75 - half, 29.875 + half, -97.75 + half, 29.875 - half), 100, 100, MapLengthUnits.DecimalDegrees, 0)
        End Using
        Return map.GetPixel(50, 50)
    End Function

    <Fact>
    Public Sub ThresholdsDrawWhileTheScaleInTheLayersUnitLiesInTheirBand()
        Dim engine As New MapEngine
        Dim counties As Layer = SampleLayer("usa\texas\texascounties.shp")
        counties.ThresholdUnit = ThresholdUnits.Meters
        counties.Thresholds.Add(Filled(Color.Red, 1800, 0))
        counties.Thresholds.Add(Filled(Color.Blue, 30000, 1800))
        engine.Layers.Add(counties)
        Assert.Equal(Color.Red.ToArgb(), ColourAtScale(engine, 1000).ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), ColourAtScale(engine, 2000).ToArgb())
        Assert.Equal(Color.White.ToArgb(), ColourAtScale(engine, 40000).ToArgb())

        ' 1000 m is 0.62 miles and 3281 feet; 2000 m is past both bands below.
        counties.ThresholdUnit = ThresholdUnits.Miles
        counties.Thresholds.Clear()
        counties.Thresholds.Add(Filled(Color.Red, 1, 0))
        Assert.Equal(Color.Red.ToArgb(), ColourAtScale(engine, 1000).ToArgb())
        Assert.Equal(Color.White.ToArgb(), ColourAtScale(engine, 2000).ToArgb())
        counties.ThresholdUnit = ThresholdUnits.FeetInternationalSurvey
        counties.Thresholds(0).Upper = 4000
        Assert.Equal(Color.Red.ToArgb(), ColourAtScale(engine, 1000).ToArgb())
        Assert.Equal(Color.White.ToArgb(), ColourAtScale(engine, 2000).ToArgb())

        ' Any unit that names no length reads the scale in metres.
        counties.ThresholdUnit = ThresholdUnits.ScreenPixels
        counties.Thresholds(0).Upper = 1800
        Assert.Equal(Color.Red.ToArgb(), ColourAtScale(engine, 1000).ToArgb())
        Assert.Equal(Color.White.ToArgb(), ColourAtScale(engine, 2000).ToArgb())
    End Sub

    <Fact>
    Public Sub ClassBreaksAreUpperBoundsAndTheCapSplitsAtItsValue()
        Dim tracts As Layer = SampleLayer("usa\austin\austintracts.shp")
        Dim breaks As New SymbolClassBreakCollection
        breaks.Add(New SymbolClassBreakRenderer.ClassBreak(12, New AreaSymbol(Nothing, New SolidBrush(Color.Red))))
        breaks.Add(New SymbolClassBreakRenderer.ClassBreak(22, New AreaSymbol(Nothing, New SolidBrush(Color.Green))))
        breaks.Add(New SymbolClassBreakRenderer.ClassBreakCap(52, New AreaSymbol(Nothing, New SolidBrush(Color.Blue)), New AreaSymbol(Nothing, New SolidBrush(Color.Yellow))))
        Dim threshold As New Threshold(100000, 0)
        threshold.SymbolRenderers.Add(New SymbolClassBreakRenderer("perchisp01", breaks))
        tracts.Thresholds.Add(threshold)
        Dim engine As New MapEngine
        engine.Layers.Add(tracts)
        Dim extent As RectangleR = engine.GetFullExtent(270, 300)
        Dim map As New Bitmap(270, 300)
        Using g As Graphics = Graphics.FromImage(map)
            engine.GetMap(g, extent, 270, 300, MapLengthUnits.DecimalDegrees, 0)
        End Using

        Dim seen As New HashSet(Of Double)
        For Each record As DataRow In tracts.SQLQuery("Select * from austintracts", True, "RecID").Rows
            Dim value As Double = CDbl(record("perchisp01"))
            Dim centre As PointShape = CType(record("Shape"), BaseAreaShape).Envelope.Center
            Dim expected As Color = If(value <= 12, Color.Red, If(value <= 22, Color.Green, If(value <= 52, Color.Yellow, Color.Blue)))
            Dim x As Integer = CInt((centre.X - extent.Left) / extent.Width * 270)
            Dim y As Integer = CInt((extent.Top - centre.Y) / extent.Height * 300)
            Assert.Equal(expected.ToArgb(), map.GetPixel(x, y).ToArgb())
            seen.Add(value)
        Next
        ' The data holds values on the bounds themselves and on both sides of the cap.
        Assert.Subset(seen, New HashSet(Of Double) From {12, 22, 52, 58})
    End Sub

    <Fact>
    Public Sub NavigationReturnsTheExtentItsNameSays()
        Dim engine As New MapEngine
        Dim view As New RectangleR(-100, 40, -90, 30)
        Assert.Equal(New RectangleR(-98, 38, -92, 32), engine.ZoomIn(view, 40))
        Assert.Equal(New RectangleR(-102, 42, -88, 28), engine.ZoomOut(view, 40))
        ' A 100 x 100 image of the view: pixel (25, 75) lies at (-97.5, 32.5).
        Assert.Equal(New RectangleR(-102.5, 37.5, -92.5, 27.5), engine.CenterAt(view, New PointF(25, 75), 100, 100))
        Assert.Equal(New RectangleR(-100.5, 35.5, -94.5, 29.5), engine.ZoomInToCenter(view, 40, New PointF(25, 75), 100, 100))
        Assert.Equal(New RectangleR(-104.5, 39.5, -90.5, 25.5), engine.ZoomOutToCenter(view, 40, New PointF(25, 75), 100, 100))
        Assert.Equal(New RectangleR(-102, 40, -92, 30), engine.Pan(view, PanDirection.Left, 20, 0))
        Assert.Equal(engine.Pan(view, PanDirection.Left, 20, 0), engine.Pan(view, PanDirection.West, 20, 0))
        Assert.Equal(New RectangleR(-98, 40, -88, 30), engine.Pan(view, PanDirection.East, 20, 0))
        Assert.Equal(New RectangleR(-100, 42, -90, 32), engine.Pan(view, PanDirection.Up, 20, 0))
        Assert.Equal(engine.Pan(view, PanDirection.Up, 20, 0), engine.Pan(view, PanDirection.North, 20, 0))
        Assert.Equal(New RectangleR(-100, 38, -90, 28), engine.Pan(view, PanDirection.South, 20, 0))

        ' The full extent holds every layer and has the image's shape.
        engine.Layers.Add(SampleLayer("usa\utah\utahstate.shp"))
        engine.Layers.Add(SampleLayer("usa\austin\austinurban.shp"))
        Dim full As RectangleR = engine.GetFullExtent(200, 100)
        Assert.Equal(2.0, full.Width / full.Height, 6)
        Assert.Equal(42, full.Top, 6)
        Assert.Equal(30.12, full.Bottom, 6)
        Assert.Equal((-114.05 + -97.55) / 2, full.Center.X, 6)
    End Sub

    <Fact>
    Public Sub SQLQueryFiltersAndSortsTheAttributeTable()
        Dim counties As Layer = SampleLayer("usa\texas\texascounties.shp")
        Dim table As DataTable = counties.SQLQuery("Select * from texascounties where pop2001 > 100000 and pop2001 < 500000 order by name", True, "RecID")
        Dim names As List(Of String) = table.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("name"))).ToList()
        Assert.Equal(names.OrderBy(Function(n) n, StringComparer.Ordinal), names)
        Assert.Contains("Lubbock", names)
        Assert.DoesNotContain("Travis", names)
        Assert.All(table.Rows.Cast(Of DataRow)(), Sub(r) Assert.InRange(CDbl(r("pop2001")), 100000, 500000))
        ' The fields, then the record id, then its shape.
        Assert.Equal("RecID", table.Columns(table.Columns.Count - 2).ColumnName)
        Dim first As DataRow = table.Rows(0)
        Assert.Same(counties.GetShape(CInt(first("RecID"))), first(table.Columns.Count - 1))
        ' The other form returns the ids alone: King is the fifth record.
        Assert.Equal({5}, counties.SQLQuery("Select * from texascounties where name ='King'", "RecID"))

        Dim failure As Exception = Record.Exception(Sub() counties.SQLQuery("Select * from texascounties where acres > 5", False, "RecID"))
        Assert.Contains("acres", failure.Message)
    End Sub

    <Fact>
    Public Sub ImageLayersAreDrawnWhereTheirWorldFilePlacesThem()
        ' A 40 x 20 pixel .ecw in four quarters, half a unit a pixel from (10, 20): x 10 to 30, y 10 to 20.
        Dim raster As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ecw")
        Using image As New Bitmap(40, 20)
            Using g As Graphics = Graphics.FromImage(image)
                g.FillRectangle(Brushes.Red, 0, 0, 20, 10)
                g.FillRectangle(Brushes.Blue, 20, 0, 20, 10)
                g.FillRectangle(Brushes.Lime, 0, 10, 20, 10)
                g.FillRectangle(Brushes.Yellow, 20, 10, 20, 10)
            End Using
            image.Save(raster, Imaging.ImageFormat.Png)
        End Using
        IO.File.WriteAllLines(IO.Path.ChangeExtension(raster, ".eww"), {"0.5", "0", "0", "-0.5", "10", "20"})
        Dim engine As New MapEngine
        engine.ImageLayers.Add(New ImageLayer(raster))
        Assert.Equal(New RectangleR(10, 20, 30, 10), engine.GetFullExtent(200, 100))

        ' Ten pixels a unit: the raster covers pixels 100 to 300 across and 100 to 200 down.
        Dim map As New Bitmap(400, 300)
        Using g As Graphics = Graphics.FromImage(map)
            engine.GetMap(g, New RectangleR(0, 30, 40, 0), 400, 300, MapLengthUnits.DecimalDegrees, 0)
        End Using
        Assert.Equal(Color.Red.ToArgb(), map.GetPixel(150, 125).ToArgb())
        Assert.Equal(Color.Blue.ToArgb(), map.GetPixel(250, 125).ToArgb())
        Assert.Equal(Color.Lime.ToArgb(), map.GetPixel(150, 175).ToArgb())
        Assert.Equal(Color.Yellow.ToArgb(), map.GetPixel(250, 175).ToArgb())
        Assert.Equal(Color.White.ToArgb(), map.GetPixel(90, 150).ToArgb())
        Assert.Equal(Color.White.ToArgb(), map.GetPixel(200, 210).ToArgb())
    End Sub

End Class
