' Displays two map layers in a picture box and lets the user zoom and pan with the toolbar and
' mouse. Load builds the layers and their symbols, adds them to one map engine, takes the engine's
' full extent and draws. Every handler shares the current extent: it replaces that rectangle with
' a new one from the engine, then calls DrawMap to render that view. The layers must be added
' before the full extent is asked for, because the extent is taken from the engine's layers.
Option Explicit On 

Imports MapSuite
Imports MapSuite.Geometry
Imports System.Drawing

Partial Public Class SymbolCollectionApp

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Owns every layer this form builds; all drawing, coordinate conversion and extent changes go
    ''' through it.
    ''' </summary>
    Private mMapEngine As New MapEngine

    ''' <summary>
    ''' The view rectangle in map units that DrawMap renders; handlers replace it, never edit it in
    ''' place.
    ''' </summary>
    Private mCurrentExtent As RectangleR

    Private Sub SymbolCollectionApp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Mark Only Provide Symbols for each Layer. 

        ' Important: Draw Polygon in Later try not to cover other layers.
        PrepareLayer(New Layer("..\sampledata\mexico\mexico.shp"))
        PrepareLayer(New Layer("..\sampledata\mexico\cities.shp"))

        ' Runs after both PrepareLayer calls, so the extent covers the layers just added.
        mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)

        DrawMap()
    End Sub

    Private Sub PrepareLayer(ByVal Layer As Layer)

        ' The threshold numbers built below are read in map units, not screen units.
        Layer.ThresholdUnit = ThresholdUnits.MapUnit

        ' A layer whose shape name matches neither case gets no thresholds but is still added to
        ' the engine below.
        Select Case Layer.ShapeName
            Case "mexico"

                Dim mexicoThreshold As New Threshold(10000, 0)

                Dim mexicoSymbols As New SymbolCollection
                ' Two symbols go into one collection: a black one with extra arguments 3, 3, then
                ' the plain pink fill.
                mexicoSymbols.Add(New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.Black), 3, 3))
                mexicoSymbols.Add(New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightPink)))
                Dim mexicoSymbolRenderer As New SymbolRenderer(mexicoSymbols)

                mexicoThreshold.SymbolRenderers.Add(mexicoSymbolRenderer)

                Layer.Thresholds.Add(mexicoThreshold)

            Case "cities"

                Dim cityThreshold As New Threshold(10000, 0)

                Dim cityPointSymbols As New SymbolCollection
                cityPointSymbols.Add(New PointSymbol(PointStyleEnum.Plus, New Pen(Color.Black), New SolidBrush(Color.Black), 10, 3, 3, 0))
                cityPointSymbols.Add(New PointSymbol(PointStyleEnum.Plus, New Pen(Color.Black), New SolidBrush(Color.LightGreen), 10))
                Dim citySymbolRenderer As New SymbolRenderer(cityPointSymbols)
                cityThreshold.SymbolRenderers.Add(citySymbolRenderer)

                ' City names come from the "Name" field. Two text symbols are stacked: black with
                ' arguments 0, 0, then red with -1, -1.
                Dim textSymbols As New TextSymbolCollection()
                textSymbols.Add(New TextSymbol(New Font("Arial", 12, FontStyle.Bold), New SolidBrush(Color.Black), 0, 0))
                textSymbols.Add(New TextSymbol(New Font("Arial", 12, FontStyle.Bold), New SolidBrush(Color.Red), -1, -1))
                Dim labelRenderer As New LabelRenderer("Name", textSymbols)
                cityThreshold.LabelRenderers.Add(labelRenderer)

                Layer.Thresholds.Add(cityThreshold)
        End Select

        mMapEngine.Layers.Add(Layer)

    End Sub

    Private Sub DrawMap()
        ' A fresh bitmap sized to the picture box is drawn on each call, so a resized box gets an
        ' image of matching size.
        Dim bitMap As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g As Graphics = Graphics.FromImage(bitMap)
        mMapEngine.GetMap(g, mCurrentExtent, bitMap.Width, bitMap.Height, MapLengthUnits.DecimalDegrees, 0)
        g.Dispose()
        ' The previous image is disposed before it is replaced, so its GDI resources are released
        ' instead of piling up on every redraw.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = bitMap
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        ' Converts the pixel under the cursor to map coordinates. The panels then show
        ' degrees-minutes-seconds, raw map X/Y and pixel X/Y.
        Dim pntGeo As PointR = mMapEngine.ToWorldCoordinate(e.X, e.Y, PictureBox1.Width, PictureBox1.Height)

        Me.StatusBar1.Panels(0).Text = DecimalDegrees.DecimalDegreesToDMS(pntGeo)
        Me.StatusBar1.Panels(1).Text = "X: " & (pntGeo.X) & "  Y: " & (pntGeo.Y)
        Me.StatusBar1.Panels(2).Text = "X: " & (e.X) & "  Y: " & (e.Y)

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' The pushed toolbar button picks the mouse action; ButtonClick clears the other buttons,
        ' so one mode applies per click.
        For Each tbb As ToolBarButton In Me.ToolBar1.Buttons

            If tbb.Pushed Then
                Select Case tbb.Text
                    Case "ZI"
                        mCurrentExtent = mMapEngine.ZoomInToCenter(mCurrentExtent, _
                                                         40, New PointF(e.X, e.Y), _
                                                         PictureBox1.Width, PictureBox1.Height)
                    Case "ZO"
                        mCurrentExtent = mMapEngine.ZoomOutToCenter(mCurrentExtent, _
                                                      40, New PointF(e.X, e.Y), _
                                                      PictureBox1.Width, PictureBox1.Height)
                    Case "PAN"
                        mCurrentExtent = mMapEngine.CenterAt(mCurrentExtent, New PointF(e.X, e.Y), _
                                                   PictureBox1.Width, PictureBox1.Height)

                End Select
            End If

        Next

        ' Redraws even when no mode button is pushed, so a plain click repaints the same extent.
        DrawMap()
    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Select Case e.Button.Text
            Case "ZI"
                e.Button.Pushed = True

            Case "ZO"
                e.Button.Pushed = True

            Case "PAN"
                e.Button.Pushed = True

            Case "FE"
                ' The full-extent, pan and redraw cases act at once. The three mode cases only
                ' mark their button, and the action waits for a click on the map.
                mCurrentExtent = mMapEngine.GetFullExtent(PictureBox1.Width, PictureBox1.Height)
                DrawMap()

            Case "P Left"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.West, 20, 0)
                DrawMap()

            Case "P Right"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.East, 20, 0)

                DrawMap()

            Case "P Up"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.North, 20, 0)

                DrawMap()

            Case "P Down"
                mCurrentExtent = mMapEngine.Pan(mCurrentExtent, PanDirection.South, 20, 0)
                DrawMap()

        End Select

        ' Clears every button except the one just clicked. Pressing a one-shot button such as FE
        ' therefore also ends any active zoom or pan mode.
        For Each tbb As ToolBarButton In Me.ToolBar1.Buttons
            If tbb IsNot e.Button Then tbb.Pushed = False
        Next
    End Sub


End Class
