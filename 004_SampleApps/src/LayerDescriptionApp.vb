Imports MapSuite
Imports MapSuite.Geometry

''' <summary>
''' Shows one layer's description, its name, record count, fields and extent, all read from the
''' layer itself, beside its map.
''' </summary>
Public Class LayerDescriptionApp

    Private mMapEngine As New MapEngine

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub LayerDescriptionApp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim layer As New Layer("..\sampledata\usa\texas\texascounties.shp")
        mMapEngine.Layers.Add(layer)

        Dim mapImage As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim mapGraphics As Graphics = Graphics.FromImage(mapImage)
        mMapEngine.GetMap(mapGraphics, mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height), mapImage.Width, mapImage.Height, MapLengthUnits.DecimalDegrees, 0)
        mapGraphics.Dispose()
        PictureBox1.Image = mapImage

        ' The records come back with the layer's fields followed by the RecID column.
        Dim records As DataTable = layer.SQLQuery("Select * from " & layer.ShapeName, False, "RecID")
        Dim description As New System.Text.StringBuilder
        description.AppendLine("Name: " & layer.ShapeName)
        description.AppendLine("Records: " & records.Rows.Count)
        description.AppendLine("Fields:")
        For i As Integer = 0 To records.Columns.Count - 2
            description.AppendLine("    " & records.Columns(i).ColumnName)
        Next
        description.AppendLine("Extent:")
        description.AppendLine("    Left: " & layer.Extent.Left)
        description.AppendLine("    Top: " & layer.Extent.Top)
        description.AppendLine("    Right: " & layer.Extent.Right)
        description.AppendLine("    Bottom: " & layer.Extent.Bottom)
        lblDescription.Text = description.ToString()
    End Sub

End Class
