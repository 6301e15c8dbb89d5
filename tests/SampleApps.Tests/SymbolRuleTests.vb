Imports MapSuite
Imports MapSuite.Geometry

''' <summary>How labels and symbols draw: value matching, duplicates, custom drawing, masks, offsets.</summary>
Public Class SymbolRuleTests

    Private WithEvents mCountingText As New TextSymbol(StyleType.Texture)
    Private mLabels As New List(Of String)

    Private Sub mCountingText_CustomDraw(ByVal g As Graphics, ByVal PointFArray As ArrayList, ByVal X As Single, ByVal Y As Single, ByVal TextSymbol As TextSymbol, ByVal Text As String) Handles mCountingText.CustomDraw
        mLabels.Add(Text)
    End Sub

    ''' <summary>Draws one layer at its full extent into a 400 x 400 map.</summary>
    Private Shared Function Draw(ByVal Engine As MapEngine) As Bitmap
        Dim map As New Bitmap(400, 400)
        Using g As Graphics = Graphics.FromImage(map)
            Engine.GetMap(g, Engine.GetFullExtent(400, 400), 400, 400, MapLengthUnits.DecimalDegrees, 0)
        End Using
        Return map
    End Function

    Private Shared Function EngineWith(ByVal File As String, ByVal Threshold As Threshold) As MapEngine
        UseProgramFolder()
        Dim layer As New Layer("..\sampledata\" & File)
        layer.Thresholds.Add(Threshold)
        Dim engine As New MapEngine
        engine.Layers.Add(layer)
        Return engine
    End Function

    <Fact>
    Public Sub LabelValuesLabelOnlyTheMatchingRecords()
        Dim values As New LabelValueCollection
        values.Add(New LabelValueRenderer.LabelValue("Y", mCountingText))
        Dim threshold As New Threshold(100000000)
        threshold.LabelRenderers.Add(New LabelValueRenderer("Capital", "Name", values))
        Draw(EngineWith("europe\europecities.shp", threshold))
        Assert.Equal({"Amsterdam", "Berlin", "Bern", "Lisbon", "London", "Madrid", "Paris", "Rome", "Vienna", "Warsaw"}, mLabels.OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub TheLabelerDrawsEachTextOnceAMapOrOnceAQuarter()
        Dim threshold As New Threshold(100000000)
        threshold.LabelRenderers.Add(New LabelRenderer("cfcc", mCountingText))
        Dim engine As MapEngine = EngineWith("usa\austin\austinstreets.shp", threshold)
        Draw(engine)
        Dim all As Integer = mLabels.Count
        Assert.Equal(engine.Layers(0).SQLQuery("Select * from austinstreets", False, "RecID").Rows.Count, all)

        mLabels.Clear()
        threshold.DefaultLabeler.AllowDuplicateInQuadrant = False
        Draw(engine)
        Dim perQuarter As Integer = mLabels.Count
        Assert.True(perQuarter < all)

        mLabels.Clear()
        threshold.DefaultLabeler.AllowDuplicate = False
        Draw(engine)
        Assert.Equal(mLabels.Distinct().Count(), mLabels.Count)
        Assert.Equal({"A11", "A21", "A25", "A31", "A35", "A41", "A51", "A63", "A64", "A74"}, mLabels.OrderBy(Function(c) c))
        Assert.True(mLabels.Count < perQuarter)
    End Sub

    Private WithEvents mCustomArea As New AreaSymbol(StyleType.Custom)
    Private WithEvents mCustomPoint As New PointSymbol(PointStyleEnum.Custom)
    Private mRings As ArrayList
    Private mPoints As New List(Of PointF)

    Private Sub mCustomArea_CustomDraw(ByVal g As Graphics, ByVal PointFArray As ArrayList, ByVal RectangleF As RectangleF, ByVal AreaSymbol As AreaSymbol) Handles mCustomArea.CustomDraw
        mRings = PointFArray
    End Sub

    Private Sub mCustomPoint_CustomDraw(ByVal g As Graphics, ByVal PointF As PointF, ByVal PointSymbol As PointSymbol) Handles mCustomPoint.CustomDraw
        mPoints.Add(PointF)
    End Sub

    <Fact>
    Public Sub CustomSymbolsAreDrawnByTheirHandlersAtTheScreenPoints()
        ' Utah's outline fills the 400 x 400 map: (-114.05, 42) is its top-left corner.
        Dim threshold As New Threshold(100000000)
        threshold.SymbolRenderers.Add(New SymbolRenderer(mCustomArea))
        Dim map As Bitmap = Draw(EngineWith("usa\utah\utahstate.shp", threshold))
        Dim ring() As PointF = CType(mRings(0), PointF())
        Assert.Equal(7, ring.Length)
        Assert.Contains(New PointF(0, 0), ring)
        Assert.Contains(New PointF(400, 400), ring)
        Assert.Contains(New PointF(240, 80), ring)
        Assert.Equal(400 * 400, CountOf(map, Color.White))

        threshold = New Threshold(100000000)
        threshold.SymbolRenderers.Add(New SymbolRenderer(mCustomPoint))
        map = Draw(EngineWith("mexico\cities.shp", threshold))
        ' The cities span the map from Tijuana on its left edge to Merida on its right.
        Assert.Equal(8, mPoints.Count)
        Assert.Contains(mPoints, Function(p) Math.Abs(p.X) < 0.01)
        Assert.Contains(mPoints, Function(p) Math.Abs(p.X - 400) < 0.01)
        Assert.Equal(400 * 400, CountOf(map, Color.White))
    End Sub

    <Fact>
    Public Sub TextMasksLieBehindTheTextAndSymbolsDrawAtTheirOffsets()
        Dim engine As New MapEngine
        Dim map As New Bitmap(100, 100)
        Using g As Graphics = Graphics.FromImage(map)
            engine.GetMap(g, New RectangleR(0, 100, 100, 0), 100, 100, MapLengthUnits.DecimalDegrees, 0)
            Dim masked As New TextSymbol(New Font("Arial", 12), New SolidBrush(Color.Black))
            masked.HasMask = True
            masked.Mask = New AreaSymbol(Nothing, New SolidBrush(Color.BlanchedAlmond))
            engine.DrawText("WWW", masked, 10, 90, g)
            Dim plain As New TextSymbol(New Font("Arial", 12), New SolidBrush(Color.Black))
            engine.DrawText("WWW", plain, 10, 40, g)

            Dim square As New Polygon
            square.RingList.Add({New PointR(60, 20), New PointR(80, 20), New PointR(80, 0), New PointR(60, 0)})
            engine.DrawShape(square, New AreaSymbol(Nothing, New SolidBrush(Color.Red), 5, 5), g)
        End Using
        Dim top As New Rectangle(0, 0, 100, 50)
        Dim bottom As New Rectangle(0, 50, 100, 50)
        Assert.True(CountIn(map, top, Color.BlanchedAlmond) > 50)
        Assert.True(CountIn(map, top, Color.Black) > 20)
        Assert.Equal(0, CountIn(map, New Rectangle(0, 50, 60, 50), Color.BlanchedAlmond))
        Assert.True(CountIn(map, New Rectangle(0, 50, 60, 50), Color.Black) > 20)
        ' The square spans pixels 60 to 80 across and 80 to 100 down; the offset moves it 5 right and down.
        Assert.Equal(Color.Red.ToArgb(), map.GetPixel(82, 97).ToArgb())
        Assert.Equal(Color.White.ToArgb(), map.GetPixel(62, 82).ToArgb())
    End Sub

End Class
