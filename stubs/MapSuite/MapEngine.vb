' Stand-in for the map engine (namespace MapSuite) that the forms of 004_SampleApps import: it
' is not in this project and no registry serves it. This plain replacement draws the layers into
' a Graphics with System.Drawing and works out the extents the forms navigate with.
Imports MapSuite.Geometry

Namespace MapSuite

    Public Enum PanDirection
        Left
        Right
        Up
        Down
        West
        East
        North
        South
    End Enum

    Public Class MapEngine
        Public Layers As New LayerCollection
        Public ImageLayers As New List(Of ImageLayer)
        Public MapShapes As New List(Of PointMapShape)
        Public CanvasColor As Color = Color.White

        Public Event AfterLayersDraw(ByVal G As Graphics)

        ' The view of the last GetMap or GetMapShapes, which ToWorldCoordinate, DrawShape and
        ' DrawText map through.
        Private mExtent As RectangleR
        Private mWidth As Integer
        Private mHeight As Integer

#Region "Drawing"

        ''' <summary>
        ''' Fills the canvas, draws the image layers, each layer by the thresholds its scale falls
        ''' in, the selected records, the labels, and then raises AfterLayersDraw.
        ''' </summary>
        Public Sub GetMap(ByVal g As Graphics, ByVal Extent As RectangleR, ByVal Width As Integer, ByVal Height As Integer, ByVal Unit As MapLengthUnits, ByVal Rotation As Single)
            SetView(Extent, Width, Height)
            g.Clear(CanvasColor)
            ' An empty extent, as before a form sets its first view, shows the canvas alone.
            If DegreesPerPixel(Extent, Width, Height) <= 0 Then Return
            For Each image As ImageLayer In ImageLayers
                image.Draw(g, Me)
            Next
            Dim labelled As New List(Of KeyValuePair(Of Layer, Threshold))
            For Each layer As Layer In Layers
                If layer.Thresholds.Count = 0 Then
                    For Each shape As BaseShape In layer.Shapes
                        DrawWith(g, shape, DefaultSymbol(shape))
                    Next
                End If
                For Each threshold As Threshold In ActiveThresholds(layer)
                    For Each renderer As SymbolRenderer In threshold.SymbolRenderers
                        For i As Integer = 0 To layer.Shapes.Count - 1
                            For Each symbol As BaseSymbol In renderer.SymbolsFor(layer.Records.Rows(i))
                                DrawWith(g, layer.Shapes(i), symbol)
                            Next
                        Next
                    Next
                    labelled.Add(New KeyValuePair(Of Layer, Threshold)(layer, threshold))
                Next
                For Each id As Integer In layer.GetSelected()
                    For Each symbol As BaseSymbol In layer.SelectSymbols
                        DrawWith(g, layer.GetShape(id), symbol)
                    Next
                Next
            Next
            For Each pair As KeyValuePair(Of Layer, Threshold) In labelled
                DrawLabels(g, pair.Key, pair.Value)
            Next
            RaiseEvent AfterLayersDraw(g)
        End Sub

        ''' <summary>Draws the map shapes over a map of the same view.</summary>
        Public Sub GetMapShapes(ByVal g As Graphics, ByVal Extent As RectangleR, ByVal Width As Integer, ByVal Height As Integer, ByVal Unit As MapLengthUnits, ByVal Rotation As Single)
            SetView(Extent, Width, Height)
            For Each mapShape As PointMapShape In MapShapes
                DrawWith(g, mapShape.Shape, mapShape.Symbol)
            Next
        End Sub

        Public Sub DrawShape(ByVal Shape As BaseShape, ByVal Symbol As BaseSymbol, ByVal g As Graphics)
            DrawWith(g, Shape, Symbol)
        End Sub

        Public Sub DrawText(ByVal Text As String, ByVal Symbol As TextSymbol, ByVal X As Double, ByVal Y As Double, ByVal g As Graphics)
            Symbol.Draw(g, Text, ToScreen(New PointR(X, Y)))
        End Sub

        Private Sub SetView(ByVal Extent As RectangleR, ByVal Width As Integer, ByVal Height As Integer)
            mExtent = Extent
            mWidth = Width
            mHeight = Height
        End Sub

        ''' <summary>The thresholds whose band holds the current scale, read in the layer's unit.</summary>
        Friend Function ActiveThresholds(ByVal Layer As Layer) As List(Of Threshold)
            Dim scale As Double = DegreesPerPixel(mExtent, mWidth, mHeight) * MetresIn(MapLengthUnits.DecimalDegrees)
            Select Case Layer.ThresholdUnit
                Case ThresholdUnits.Miles
                    scale = scale / MetresIn(MapLengthUnits.Miles)
                Case ThresholdUnits.FeetInternationalSurvey
                    scale = scale / MetresIn(MapLengthUnits.FeetInternationalSurvey)
            End Select
            Dim active As New List(Of Threshold)
            For Each threshold As Threshold In Layer.Thresholds
                If threshold.Contains(scale) Then active.Add(threshold)
            Next
            Return active
        End Function

        Private Shared Function DefaultSymbol(ByVal Shape As BaseShape) As BaseSymbol
            If TypeOf Shape Is BaseAreaShape Then Return New AreaSymbol(New Pen(Color.Black), New SolidBrush(Color.LightGray))
            If TypeOf Shape Is BaseLineShape Then Return New LineSymbol(New Pen(Color.Black))
            Return New PointSymbol(PointStyleEnum.Circle, New Pen(Color.Black), New SolidBrush(Color.Black), 6)
        End Function

        Private Sub DrawWith(ByVal g As Graphics, ByVal Shape As BaseShape, ByVal Symbol As BaseSymbol)
            If TypeOf Symbol Is AreaSymbol AndAlso TypeOf Shape Is BaseAreaShape Then
                CType(Symbol, AreaSymbol).Draw(g, ToScreen(CType(Shape, BaseAreaShape).Rings()))
            ElseIf TypeOf Symbol Is LineSymbol AndAlso TypeOf Shape Is BaseLineShape Then
                CType(Symbol, LineSymbol).Draw(g, ToScreen(CType(Shape, BaseLineShape).Lines()))
            ElseIf TypeOf Symbol Is PointSymbol AndAlso TypeOf Shape Is BasePointShape Then
                For Each p As PointR In Shape.AllPoints()
                    CType(Symbol, PointSymbol).Draw(g, ToScreen(p))
                Next
            End If
        End Sub

        ''' <summary>
        ''' Labels every record at its label point with the text symbols its renderers pick, each
        ''' text once a map or once a quarter of the image per renderer where the threshold's labeler
        ''' says so.
        ''' </summary>
        Private Sub DrawLabels(ByVal g As Graphics, ByVal Layer As Layer, ByVal Threshold As Threshold)
            For Each renderer As LabelRenderer In Threshold.LabelRenderers
                If Not renderer.Active Then Continue For
                Dim drawn As New HashSet(Of String)
                For i As Integer = 0 To Layer.Shapes.Count - 1
                    Dim record As DataRow = Layer.Records.Rows(i)
                    Dim text As String = record(renderer.TextFieldName).ToString()
                    Dim position As PointF = ToScreen(LabelPoint(Layer.Shapes(i)))
                    Dim key As String = text
                    If Threshold.DefaultLabeler.AllowDuplicate Then
                        If Threshold.DefaultLabeler.AllowDuplicateInQuadrant Then
                            key = Nothing
                        Else
                            key = text & "|" & (position.X < mWidth / 2) & (position.Y < mHeight / 2)
                        End If
                    End If
                    If key IsNot Nothing AndAlso drawn.Contains(key) Then Continue For
                    Dim symbols As TextSymbolCollection = renderer.SymbolsFor(record)
                    For Each symbol As TextSymbol In symbols
                        symbol.Draw(g, text, position)
                    Next
                    If key IsNot Nothing AndAlso symbols.Count > 0 Then drawn.Add(key)
                Next
            Next
        End Sub

        ''' <summary>Points: the point; lines: halfway along; areas: the centre.</summary>
        Private Shared Function LabelPoint(ByVal Shape As BaseShape) As PointR
            If TypeOf Shape Is BasePointShape Then Return Shape.AllPoints()(0)
            If TypeOf Shape Is BaseLineShape Then Return CType(Shape, BaseLineShape).PointAlong(0.5, New PointR)
            Return Shape.Envelope.ToRectangleR().Center
        End Function

#End Region

#Region "World and screen"

        Private Shared Function DegreesPerPixel(ByVal Extent As RectangleR, ByVal Width As Integer, ByVal Height As Integer) As Double
            Return Math.Max(Extent.Width / Width, Extent.Height / Height)
        End Function

        Private Function ToScreen(ByVal Point As PointR) As PointF
            Dim perPixel As Double = DegreesPerPixel(mExtent, mWidth, mHeight)
            Dim center As PointR = mExtent.Center
            Return New PointF(CSng(mWidth / 2 + (Point.X - center.X) / perPixel), CSng(mHeight / 2 - (Point.Y - center.Y) / perPixel))
        End Function

        ''' <summary>Where a world rectangle lies on the image of the current view.</summary>
        Friend Function ScreenRectangle(ByVal World As RectangleR) As RectangleF
            Dim upperLeft As PointF = ToScreen(New PointR(World.Left, World.Top))
            Dim lowerRight As PointF = ToScreen(New PointR(World.Right, World.Bottom))
            Return RectangleF.FromLTRB(upperLeft.X, upperLeft.Y, lowerRight.X, lowerRight.Y)
        End Function

        ''' <summary>The world the whole image of the current view shows.</summary>
        Friend Function VisibleWorld() As RectangleR
            Dim upperLeft As PointR = WorldAt(mExtent, 0, 0, mWidth, mHeight)
            Dim lowerRight As PointR = WorldAt(mExtent, mWidth, mHeight, mWidth, mHeight)
            Return New RectangleR(upperLeft.X, upperLeft.Y, lowerRight.X, lowerRight.Y)
        End Function

        Private Function ToScreen(ByVal Parts As List(Of PointR())) As List(Of PointF())
            Dim screen As New List(Of PointF())
            For Each part As PointR() In Parts
                Dim points(part.Length - 1) As PointF
                For i As Integer = 0 To part.Length - 1
                    points(i) = ToScreen(part(i))
                Next
                screen.Add(points)
            Next
            Return screen
        End Function

        ''' <summary>The world point under a pixel of an image of the given size showing Extent.</summary>
        Private Shared Function WorldAt(ByVal Extent As RectangleR, ByVal X As Single, ByVal Y As Single, ByVal Width As Integer, ByVal Height As Integer) As PointR
            Dim perPixel As Double = DegreesPerPixel(Extent, Width, Height)
            Dim center As PointR = Extent.Center
            Return New PointR(center.X + (X - Width / 2) * perPixel, center.Y - (Y - Height / 2) * perPixel)
        End Function

        Public Function ToWorldCoordinate(ByVal X As Integer, ByVal Y As Integer, ByVal Width As Integer, ByVal Height As Integer) As PointR
            If DegreesPerPixel(mExtent, Width, Height) <= 0 Then Return New PointR
            Return WorldAt(mExtent, X, Y, Width, Height)
        End Function

#End Region

#Region "Navigation"

        ''' <summary>All layers and image layers, widened to the Width:Height shape.</summary>
        Public Function GetFullExtent(ByVal Width As Integer, ByVal Height As Integer) As RectangleR
            Dim corners As New List(Of PointR)
            For Each layer As Layer In Layers
                corners.Add(New PointR(layer.Extent.Left, layer.Extent.Top))
                corners.Add(New PointR(layer.Extent.Right, layer.Extent.Bottom))
            Next
            For Each image As ImageLayer In ImageLayers
                corners.Add(New PointR(image.Extent.Left, image.Extent.Top))
                corners.Add(New PointR(image.Extent.Right, image.Extent.Bottom))
            Next
            If corners.Count = 0 Then Return New RectangleR
            Dim full As RectangleR = BaseShape.BoundsOf(corners)
            Dim perPixel As Double = DegreesPerPixel(full, Width, Height)
            Dim center As PointR = full.Center
            Return New RectangleR(center.X - perPixel * Width / 2, center.Y + perPixel * Height / 2, center.X + perPixel * Width / 2, center.Y - perPixel * Height / 2)
        End Function

        Public Function ZoomIn(ByVal Extent As RectangleR, ByVal Percent As Double) As RectangleR
            Extent.ScaleDown(Percent)
            Return Extent
        End Function

        Public Function ZoomOut(ByVal Extent As RectangleR, ByVal Percent As Double) As RectangleR
            Extent.ScaleUp(Percent)
            Return Extent
        End Function

        Public Function CenterAt(ByVal Extent As RectangleR, ByVal Pixel As PointF, ByVal Width As Integer, ByVal Height As Integer) As RectangleR
            Dim target As PointR = WorldAt(Extent, Pixel.X, Pixel.Y, Width, Height)
            Return Moved(Extent, target.X - Extent.Center.X, target.Y - Extent.Center.Y)
        End Function

        Public Function ZoomInToCenter(ByVal Extent As RectangleR, ByVal Percent As Double, ByVal Pixel As PointF, ByVal Width As Integer, ByVal Height As Integer) As RectangleR
            Return ZoomIn(CenterAt(Extent, Pixel, Width, Height), Percent)
        End Function

        Public Function ZoomOutToCenter(ByVal Extent As RectangleR, ByVal Percent As Double, ByVal Pixel As PointF, ByVal Width As Integer, ByVal Height As Integer) As RectangleR
            Return ZoomOut(CenterAt(Extent, Pixel, Width, Height), Percent)
        End Function

        ''' <summary>Moves the extent by Percent of its width or height; Left is West, Up is North.</summary>
        Public Function Pan(ByVal Extent As RectangleR, ByVal Direction As PanDirection, ByVal Percent As Double, ByVal Rotation As Single) As RectangleR
            Dim dx As Double = Extent.Width * Percent / 100
            Dim dy As Double = Extent.Height * Percent / 100
            Select Case Direction
                Case PanDirection.Left, PanDirection.West
                    Return Moved(Extent, -dx, 0)
                Case PanDirection.Right, PanDirection.East
                    Return Moved(Extent, dx, 0)
                Case PanDirection.Up, PanDirection.North
                    Return Moved(Extent, 0, dy)
                Case Else
                    Return Moved(Extent, 0, -dy)
            End Select
        End Function

        Private Shared Function Moved(ByVal Extent As RectangleR, ByVal DX As Double, ByVal DY As Double) As RectangleR
            Return New RectangleR(Extent.Left + DX, Extent.Top + DY, Extent.Right + DX, Extent.Bottom + DY)
        End Function

#End Region

    End Class

End Namespace
