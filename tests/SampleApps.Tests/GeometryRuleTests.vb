Imports MapSuite.Geometry

''' <summary>Measures, their units, envelopes and centroids of the shapes ShapesInfoApp shows.</summary>
Public Class GeometryRuleTests

    ' Indexes in ShapesInfoApp's unit lists.
    Private Const Centimetres As Integer = 3, Feet As Integer = 1, Miles As Integer = 4, Metres As Integer = 5
    Private Const SquareMetres As Integer = 3, Ares As Integer = 5, Acres As Integer = 6, Hectares As Integer = 7, SquareKm As Integer = 9

    Private Shared Function FromXml(Of T As {BaseShape, New})(ByVal Xml As String) As T
        Dim file As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, Xml)
        Dim shape As BaseShape = New T().FromXMLFile(file)
        IO.File.Delete(file)
        Return CType(shape, T)
    End Function

    <Fact>
    Public Sub AreasAndPerimetersAreGivenInTheChosenUnit()
        Dim square As New StraightRectangle(0, 100, 100, 0)
        Assert.Equal(10000, square.Area(MapLengthUnits.Meters, SquareMetres), 6)
        Assert.Equal(1, square.Area(MapLengthUnits.Meters, Hectares), 6)
        Assert.Equal(100, square.Area(MapLengthUnits.Meters, Ares), 6)
        Assert.Equal(2.4710538, square.Area(MapLengthUnits.Meters, Acres), 6)
        Assert.Equal(400, square.Perimeter(MapLengthUnits.Meters, Metres), 6)
        Assert.Equal(40000, square.Perimeter(MapLengthUnits.Meters, Centimetres), 6)
        ' Coordinates in feet are read as feet.
        Assert.Equal(929.0304, square.Area(MapLengthUnits.Feet, SquareMetres), 6)

        ' A degree is 111,320 m north to south and that times the cosine of the latitude east to west.
        Dim degree As New StraightRectangle(-98, 30.5, -97, 29.5)
        Assert.Equal(111.32 * 111.32 * Math.Cos(30 * Math.PI / 180), degree.Area(MapLengthUnits.DecimalDegrees, SquareKm), 3)

        Dim ellipse As Ellipse = FromXml(Of Ellipse)("<Ellipse X=""10"" Y=""20"" Width=""200"" Height=""100"" />")
        Assert.InRange(ellipse.Area(MapLengthUnits.Meters, SquareMetres), Math.PI * 100 * 50 * 0.9999, Math.PI * 100 * 50)
        Assert.InRange(ellipse.Perimeter(MapLengthUnits.Meters, Metres), 484, 485)

        ' A hole is taken out of the area; its edge adds to the perimeter.
        Dim holed As Polygon = FromXml(Of Polygon)("<Polygon><Ring><Point X=""0"" Y=""0"" /><Point X=""0"" Y=""10"" /><Point X=""10"" Y=""10"" /><Point X=""10"" Y=""0"" /><Point X=""0"" Y=""0"" /></Ring>" &
            "<Ring><Point X=""2"" Y=""2"" /><Point X=""4"" Y=""2"" /><Point X=""4"" Y=""4"" /><Point X=""2"" Y=""4"" /><Point X=""2"" Y=""2"" /></Ring></Polygon>")
        Assert.Equal(96, holed.Area(MapLengthUnits.Meters, SquareMetres), 6)
        Assert.Equal(48, holed.Perimeter(MapLengthUnits.Meters, Metres), 6)
    End Sub

    <Fact>
    Public Sub LengthsAddUpEveryPartInTheChosenUnit()
        Dim line As LineShape = FromXml(Of LineShape)("<LineShape><Point X=""0"" Y=""0"" /><Point X=""3"" Y=""4"" /><Point X=""3"" Y=""10"" /></LineShape>")
        Assert.Equal(11, line.Length(MapLengthUnits.Meters, Metres), 6)
        Assert.Equal(11 / 0.3048, line.Length(MapLengthUnits.Meters, Feet), 6)
        Assert.Equal(11000 / 1609.344, line.Length(MapLengthUnits.Kilometers, Miles), 6)
        Dim lines As MultiLine = FromXml(Of MultiLine)("<MultiLine><Line><Point X=""0"" Y=""0"" /><Point X=""3"" Y=""4"" /></Line><Line><Point X=""10"" Y=""0"" /><Point X=""10"" Y=""2"" /></Line></MultiLine>")
        Assert.Equal(7, lines.Length(MapLengthUnits.Meters, Metres), 6)
    End Sub

    <Fact>
    Public Sub EnvelopesAndCentroidsComeFromTheVertices()
        Dim triangle As Polygon = FromXml(Of Polygon)("<Polygon><Ring><Point X=""-3"" Y=""1"" /><Point X=""0"" Y=""1"" /><Point X=""-3"" Y=""4"" /><Point X=""-3"" Y=""1"" /></Ring></Polygon>")
        Assert.Equal(-3, triangle.Envelope.UpperLeftPoint.X)
        Assert.Equal(4, triangle.Envelope.UpperLeftPoint.Y)
        Assert.Equal(0, triangle.Envelope.LowerRightPoint.X)
        Assert.Equal(1, triangle.Envelope.LowerRightPoint.Y)
        Assert.Equal(New RectangleR(-3, 4, 0, 1), triangle.Envelope.ToRectangleR())
        Assert.Equal(-1.5, triangle.Envelope.Center.X)
        Dim centroid As PointShape = triangle.Centroid(MapLengthUnits.DecimalDegrees)
        Assert.Equal(-2, centroid.X, 6)
        Assert.Equal(2, centroid.Y, 6)

        Dim points As MultiPoint = FromXml(Of MultiPoint)("<MultiPoint><Point X=""0"" Y=""0"" /><Point X=""6"" Y=""0"" /><Point X=""0"" Y=""3"" /></MultiPoint>")
        Assert.Equal(2, points.Centroid.X, 6)
        Assert.Equal(1, points.Centroid.Y, 6)
        Assert.Equal(New RectangleR(0, 3, 6, 0), points.Envelope.ToRectangleR())
        Dim point As PointShape = FromXml(Of PointShape)("<PointShape X=""-97.5"" Y=""29.15"" />")
        Assert.Equal("-97°30'00.00""", DecimalDegrees.DecimalDegreesToDMS(point.X))
        ' 29.15 degrees is 29 degrees 9 minutes: no 60 seconds are shown.
        Assert.Equal("29°09'00.00""", DecimalDegrees.DecimalDegreesToDMS(point.Y))
    End Sub

End Class
