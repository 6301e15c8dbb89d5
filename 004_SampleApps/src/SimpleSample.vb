' Shows a world shapefile map in a picture box and lets the user zoom, pan and reset the view from
' a toolbar and mouse clicks. The visible world rectangle lives in one field; every navigation
' action replaces it through the map engine and then calls DrawMap to render it again. ZI, ZO and
' PAN work as sticky modes: clicking one marks it pushed, and the next mouse-down on the map
' applies that mode at the click point. Mouse movement shows the world position under the cursor
' as degrees, minutes and seconds.
Imports System.ComponentModel
Public Class SimpleSample

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private mMapEngine As New MapSuite.MapEngine
    ''' <summary>
    ''' The visible world rectangle. Zoom, pan and full-extent actions overwrite it, and DrawMap
    ''' reads it.
    ''' </summary>
    Private mCurrentExtent As MapSuite.Geometry.RectangleR
    Private Sub SimpleSample_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mMapEngine = New MapSuite.MapEngine
        mMapEngine.Layers.Add(New MapSuite.Layer("..\sampledata\world\cntry02.shp"))
        ' The extent is fitted to the picture box's pixel size, so it must come after the layer is
        ' added.
        mCurrentExtent = mMapEngine.GetFullExtent(Me.PictureBox1.Width, Me.PictureBox1.Height)
        DrawMap()
    End Sub
    Private Sub DrawMap()
        ' The map is rendered into a fresh bitmap the size of the picture box, so the previous
        ' image stays on screen until the new one is ready.
        Dim bm As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bm)
        mMapEngine.GetMap(g, mCurrentExtent, bm.Width, bm.Height, MapSuite.Geometry.MapLengthUnits.Meters, 0)
        g.Dispose()
        ' Frees the old bitmap's GDI resources. On the first draw there is no image yet.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = bm
    End Sub


    ''' <summary>
    ''' Only a pushed mode button changes the extent. With none pushed, the map is redrawn
    ''' unchanged.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        For Each mtoolbarbutton As ToolBarButton In ToolBar1.Buttons
            If mtoolbarbutton.Pushed = True Then
                Select Case mtoolbarbutton.Text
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

    ''' <summary>
    ''' FE and the four pan buttons act at once. Clicking any button then clears every other pushed
    ''' button, so at most one mode stays active, and after FE or a pan none does.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Text
            Case "ZI"
                e.Button.Pushed = True
            Case "ZO"
                e.Button.Pushed = True
            Case "PAN"
                e.Button.Pushed = True
            Case "FE"
                mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)
                DrawMap()
            Case "P Left"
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
        For Each mtoolbarbutton As ToolBarButton In ToolBar1.Buttons
            If mtoolbarbutton IsNot e.Button Then
                mtoolbarbutton.Pushed = False
            End If
        Next
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim mCurrentCenter As New MapSuite.Geometry.PointR
        ' No extent is passed here. The pixel is converted using only the picture box size and the
        ' engine's own state.
        mCurrentCenter = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)
        lblXY.Text = MapSuite.Geometry.DecimalDegrees.DecimalDegreesToDMS(mCurrentCenter)
    End Sub

End Class
