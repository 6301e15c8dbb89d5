' Loads four Utah shapefile layers into a map engine when the form loads, and draws their full
' extent into a bitmap shown in PictureBox1. The two zoom buttons share currentExtent. Each click
' scales it by the percentage typed in that button's text box, stores the result and redraws a
' fresh bitmap at the picture box size. Zooming in and out therefore build on each other across
' clicks.
Imports MapSuite.Geometry

Public Class ZoomingApp

    Private WithEvents mapEngine As New MapSuite.MapEngine
    ''' <summary>
    ''' Extent from the last zoom. A zero width means no zoom has run yet, so the next click starts
    ''' from the full extent.
    ''' </summary>
    Private currentExtent As RectangleR

    Private Sub ZoomingApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim bmp As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)

        ' The paths are relative, so the files are found only when the working directory sits
        ' beside the sampledata folder.
        Dim vectorLayer As MapSuite.Layer = New MapSuite.Layer("..\sampledata\usa\utah\utahstate.shp")
        mapEngine.Layers.Add(vectorLayer)

        vectorLayer = New MapSuite.Layer("..\sampledata\usa\utah\utahurban.shp")
        mapEngine.Layers.Add(vectorLayer)

        vectorLayer = New MapSuite.Layer("..\sampledata\usa\utah\utahhydroline.shp")
        mapEngine.Layers.Add(vectorLayer)

        vectorLayer = New MapSuite.Layer("..\sampledata\usa\utah\utahhydropoly.shp")
        mapEngine.Layers.Add(vectorLayer)

        ' Fits the full extent of all layers to the picture box's pixel size and draws it in
        ' kilometres.
        mapEngine.GetMap(g, mapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height), PictureBox1.Width, PictureBox1.Height, MapSuite.Geometry.MapLengthUnits.Kilometers, 0.0F)
        ' The Graphics is released once drawing ends, and the bitmap keeps the drawn pixels.
        g.Dispose()
        PictureBox1.Image = bmp

    End Sub

    Private Sub btnZoom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnZoom.Click

        If currentExtent.Width = 0 Then
            ' Val reads text that is not a number as 0, which keeps the view, and CInt rounds
            ' decimals, so 2.7 zooms by 3.
            currentExtent = mapEngine.ZoomIn(mapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height), CInt(Val(txtZoomInPct.Text)))
        Else
            currentExtent = mapEngine.ZoomIn(currentExtent, CInt(Val(txtZoomInPct.Text)))
        End If

        Dim bmp As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        mapEngine.GetMap(g, currentExtent, PictureBox1.Width, PictureBox1.Height, MapSuite.Geometry.MapLengthUnits.Kilometers, 0.0F)
        g.Dispose()
        ' Each redraw replaces the shown bitmap, so the old one is disposed to keep image memory
        ' from piling up.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = bmp

    End Sub

    Private Sub btnZoomOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnZoomOut.Click

        If currentExtent.Width = 0 Then
            ' The zoom-out percentage goes through the same Val and CInt conversion as zooming in.
            currentExtent = mapEngine.ZoomOut(mapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height), CInt(Val(txtZoomOut.Text)))
        Else
            currentExtent = mapEngine.ZoomOut(currentExtent, CInt(Val(txtZoomOut.Text)))
        End If

        Dim bmp As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        mapEngine.GetMap(g, currentExtent, PictureBox1.Width, PictureBox1.Height, MapSuite.Geometry.MapLengthUnits.Kilometers, 0.0F)
        g.Dispose()
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = bmp

    End Sub

End Class
