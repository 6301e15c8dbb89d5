' Shows the Texas counties layer and fills a grid with its attribute table, sorted by name.
' Choosing a grid row selects that record and adds its shape to a list of highlighted shapes. The
' map is redrawn over the current extent. Toolbar buttons either change the extent directly or set
' a mode that the next mouse press in the picture box applies at the pointer. Every handler reads
' and writes the shared mCurrentExtent, and DrawMap renders from it.
Imports MapSuite

Public Class ShapesFromTable

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private WithEvents mMapEngine As New MapSuite.MapEngine
    Private mCurrentExtent As Geometry.RectangleR
    Private mShapes As New Collection
    Private mLayer As Layer


    Private Sub ShapesFromTable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim r As New Geometry.RectangleR

        mLayer = New Layer("..\sampledata\usa\texas\texascounties.shp")
        mMapEngine.Layers.Add(mLayer)
        mCurrentExtent = mLayer.Extent
        ' The grid handler relies on this result having the integer record id in its
        ' second-to-last column and a polygon in its last column.
        DataGrid1.DataSource = mLayer.SQLQuery("Select * from " & mLayer.ShapeName & " order by name", True, "RecID")

    End Sub

    Private Sub DataGrid1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.CurrentCellChanged
        Dim l(0) As Integer
        l(0) = CInt(DataGrid1.Item(DataGrid1.CurrentRowIndex, CType(DataGrid1.DataSource, DataTable).Columns.Count - 2))

        mLayer.Selects(l)
        ' Shapes are appended and never removed, duplicates included, so every row visited so far
        ' stays highlighted. Moving to another cell in the same row adds the same shape again.
        mShapes.Add(DataGrid1.Item(DataGrid1.CurrentRowIndex, CType(DataGrid1.DataSource, DataTable).Columns.Count - 1))
        DrawMap()
    End Sub


    Private Sub DrawMap()
        Dim bitmap As New System.Drawing.Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As System.Drawing.Graphics

        g = Drawing.Graphics.FromImage(bitmap)
        ' The base map is drawn first, and the selected shapes are painted over it in the loop
        ' below.
        mMapEngine.GetMap(g, mCurrentExtent, bitmap.Width, bitmap.Height, Geometry.MapLengthUnits.Meter, 0)
        For Each shape As Geometry.Polygon In mShapes
            mMapEngine.DrawShape(shape, New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.Bisque)), g)
        Next
        g.Dispose()


        ' The previous bitmap is disposed before it is replaced, so repeated redraws don't keep
        ' old images alive.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = bitmap
    End Sub


    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim p As Geometry.PointR

        ' The pointer's pixel position is converted to world coordinates using the picture box
        ' size, then shown as degrees, world X/Y and pixel X/Y.
        p = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        StatusBar1.Panels(0).Text = Geometry.DecimalDegrees.DecimalDegreesToDMS(p)
        StatusBar1.Panels(1).Text = "X: " & p.X & "  Y: " & p.Y
        StatusBar1.Panels(2).Text = "X: " & e.X & "  Y: " & e.Y
    End Sub


    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim btn As ToolBarButton


        ' Only a pushed button changes the extent. If none is pushed, the extent stays the same
        ' but the map is still redrawn.
        For Each btn In ToolBar1.Buttons
            If btn.Pushed = True Then
                Select Case btn.Text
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

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim btn As ToolBarButton

        ' ZI, ZO and PAN only set a mode here, and the next press on the map applies it. FE resets
        ' the view to the layer's full extent.
        Select Case e.Button.Text
            Case "ZI"
                e.Button.Pushed = True
            Case "ZO"
                e.Button.Pushed = True
            Case "PAN"
                e.Button.Pushed = True
            Case "FE"
                mCurrentExtent = mLayer.Extent
                DrawMap()
            Case "P Left"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Left, 20, 0)
                DrawMap()
            Case "P Right"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Right, 20, 0)
                DrawMap()
            Case "P Up"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Up, 20, 0)
                DrawMap()
            Case "P Down"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.Down, 20, 0)
                DrawMap()
        End Select

        ' Any click, including FE or a pan button, releases every other button, so at most one
        ' mode stays pushed.
        For Each btn In ToolBar1.Buttons
            If Not btn Is e.Button Then
                btn.Pushed = False
            End If
        Next

    End Sub


End Class
