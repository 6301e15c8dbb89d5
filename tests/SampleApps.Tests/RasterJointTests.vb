Imports MapSuite
Imports MapSuite.Geometry

''' <summary>
''' The joint of the raster libraries and the running program: an .ecw drawn through ImageLayer and
''' GeoImage, placed by its world file.
''' </summary>
Public Class RasterJointTests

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
