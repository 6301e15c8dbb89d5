' Stand-in for the map engine's geometry part (namespace MapSuite.Geometry) that the forms of
' 004_SampleApps import. The engine itself is not in this project and no registry serves it;
' this plain replacement holds only the types and members those forms call.
Namespace MapSuite.Geometry

    Public Enum MapLengthUnits
        DecimalDegrees
        Feet
        FeetInternationalSurvey
        Inches
        Kilometers
        Meter
        Meters
        Miles
    End Enum

    ''' <summary>
    ''' The unit a layer's threshold numbers are read in. Only the names of lengths (metres,
    ''' miles, feet) change the reading; every other unit reads the scale in metres.
    ''' </summary>
    Public Enum ThresholdUnits
        Meters
        Meter
        Miles
        FeetInternationalSurvey
        FeetOrMeters
        Pixels
        PixelsOnScreen
        ScreenPixels
        ScreenPercentage
        MapUnit
        VisibleMapLengthUnit
        DistanceBetweenFirstTwoVertices
    End Enum

    Friend Module LengthUnits
        ''' <summary>Metres in one unit; a decimal degree counts 111,320 m.</summary>
        Friend Function MetresIn(ByVal Unit As MapLengthUnits) As Double
            Select Case Unit
                Case MapLengthUnits.DecimalDegrees
                    Return 111320
                Case MapLengthUnits.Feet, MapLengthUnits.FeetInternationalSurvey
                    Return 0.3048
                Case MapLengthUnits.Inches
                    Return 0.0254
                Case MapLengthUnits.Kilometers
                    Return 1000
                Case MapLengthUnits.Miles
                    Return 1609.344
                Case Else
                    Return 1
            End Select
        End Function
    End Module

    Public Structure PointR
        Public X As Double
        Public Y As Double

        Public Sub New(ByVal X As Double, ByVal Y As Double)
            Me.X = X
            Me.Y = Y
        End Sub
    End Structure

    ''' <summary>
    ''' A world rectangle; Top is the larger Y (north), Bottom the smaller.
    ''' </summary>
    Public Structure RectangleR
        Public Left As Double
        Public Top As Double
        Public Right As Double
        Public Bottom As Double

        Public Sub New(ByVal Left As Double, ByVal Top As Double, ByVal Right As Double, ByVal Bottom As Double)
            Me.Left = Left
            Me.Top = Top
            Me.Right = Right
            Me.Bottom = Bottom
        End Sub

        Public ReadOnly Property Width() As Double
            Get
                Return Right - Left
            End Get
        End Property

        Public ReadOnly Property Height() As Double
            Get
                Return Top - Bottom
            End Get
        End Property

        Public ReadOnly Property Center() As PointR
            Get
                Return New PointR((Left + Right) / 2, (Top + Bottom) / 2)
            End Get
        End Property

        ''' <summary>Grows the rectangle about its centre by Percent percent.</summary>
        Public Sub ScaleUp(ByVal Percent As Double)
            Resize(1 + Percent / 100)
        End Sub

        ''' <summary>Shrinks the rectangle about its centre by Percent percent.</summary>
        Public Sub ScaleDown(ByVal Percent As Double)
            Resize(1 - Percent / 100)
        End Sub

        Private Sub Resize(ByVal Factor As Double)
            Dim c As PointR = Center
            Dim halfWidth As Double = Width * Factor / 2
            Dim halfHeight As Double = Height * Factor / 2
            Left = c.X - halfWidth
            Right = c.X + halfWidth
            Top = c.Y + halfHeight
            Bottom = c.Y - halfHeight
        End Sub
    End Structure

    Public Class DecimalDegrees

        Public Shared Function DecimalDegreesToDMS(ByVal Point As PointR) As String
            Return DecimalDegreesToDMS(Point.X) & "  " & DecimalDegreesToDMS(Point.Y)
        End Function

        Public Shared Function DecimalDegreesToDMS(ByVal Value As Double) As String
            ' Rounded to the hundredth of a second first, so that 59.999 seconds carry over.
            Dim totalSeconds As Double = Math.Round(Math.Abs(Value) * 3600, 2)
            Dim degrees As Integer = CInt(Math.Floor(totalSeconds / 3600))
            Dim minutes As Integer = CInt(Math.Floor((totalSeconds - degrees * 3600) / 60))
            Dim seconds As Double = totalSeconds - degrees * 3600 - minutes * 60
            Dim sign As String = ""
            If Value < 0 Then sign = "-"
            Return sign & degrees & "°" & minutes.ToString("00") & "'" & seconds.ToString("00.00") & """"
        End Function
    End Class

    Public MustInherit Class BaseShape

        ''' <summary>The shape's rings, lines or points, each part a run of vertices.</summary>
        Friend MustOverride Function Parts() As List(Of PointR())

        ''' <summary>Every vertex of the shape, used for its envelope.</summary>
        Public Function AllPoints() As List(Of PointR)
            Dim points As New List(Of PointR)
            For Each part As PointR() In Parts()
                points.AddRange(part)
            Next
            Return points
        End Function

        Public ReadOnly Property Envelope() As StraightRectangle
            Get
                Dim r As RectangleR = BoundsOf(AllPoints())
                Return New StraightRectangle(r.Left, r.Top, r.Right, r.Bottom)
            End Get
        End Property

        Friend Shared Function BoundsOf(ByVal Points As List(Of PointR)) As RectangleR
            Dim r As New RectangleR(Double.MaxValue, Double.MinValue, Double.MinValue, Double.MaxValue)
            For Each p As PointR In Points
                r.Left = Math.Min(r.Left, p.X)
                r.Right = Math.Max(r.Right, p.X)
                r.Bottom = Math.Min(r.Bottom, p.Y)
                r.Top = Math.Max(r.Top, p.Y)
            Next
            Return r
        End Function

        ''' <summary>Reads this shape from a file of the replacement's own plain XML form.</summary>
        Public Function FromXMLFile(ByVal FileName As String) As BaseShape
            ReadXml(XElement.Load(FileName.Replace("\"c, IO.Path.DirectorySeparatorChar)))
            Return Me
        End Function

        Protected MustOverride Sub ReadXml(ByVal Element As XElement)

        Protected Shared Function PointsIn(ByVal Element As XElement) As PointR()
            Dim points As New List(Of PointR)
            For Each p As XElement In Element.Elements("Point")
                points.Add(New PointR(CDbl(p.Attribute("X")), CDbl(p.Attribute("Y"))))
            Next
            Return points.ToArray()
        End Function

        ' Metres in one unit of the lengths of ShapesInfoApp's list: inches, feet, yards,
        ' centimetres, miles, metres, kilometres; and in one unit of its areas: square inches,
        ' square cm, square feet, square metres, square yards, ares, acres, hectares, square miles,
        ' square km, square US survey feet, US townships.
        Private Shared ReadOnly MetresPerLengthUnit() As Double = {0.0254, 0.3048, 0.9144, 0.01, 1609.344, 1, 1000}
        Private Shared ReadOnly SquareMetresPerAreaUnit() As Double = {0.00064516, 0.0001, 0.09290304, 1, 0.83612736, 100, 4046.8564224, 10000, 2589988.110336, 1000000, 0.09290341161327, 93239944.93}

        Protected Shared Function InLengthUnit(ByVal Metres As Double, ByVal LengthUnitIndex As Integer) As Double
            Return Metres / MetresPerLengthUnit(LengthUnitIndex)
        End Function

        Protected Shared Function InAreaUnit(ByVal SquareMetres As Double, ByVal AreaUnitIndex As Integer) As Double
            Return SquareMetres / SquareMetresPerAreaUnit(AreaUnitIndex)
        End Function

        ''' <summary>
        ''' The parts in metres on the ground. Decimal degrees are taken as 111,320 m a degree of
        ''' latitude, and of longitude times the cosine of the shape's middle latitude.
        ''' </summary>
        Protected Function InMetres(ByVal Parts As List(Of PointR()), ByVal CoordinateUnit As MapLengthUnits) As List(Of PointR())
            Dim yMetres As Double = MetresIn(CoordinateUnit)
            Dim xMetres As Double = yMetres
            If CoordinateUnit = MapLengthUnits.DecimalDegrees Then xMetres = yMetres * Math.Cos(Envelope.Center.Y * Math.PI / 180)
            Dim moved As New List(Of PointR())
            For Each part As PointR() In Parts
                Dim scaled(part.Length - 1) As PointR
                For i As Integer = 0 To part.Length - 1
                    scaled(i) = New PointR(part(i).X * xMetres, part(i).Y * yMetres)
                Next
                moved.Add(scaled)
            Next
            Return moved
        End Function

        ''' <summary>The lengths of the parts in metres, in the unit at LengthUnitIndex.</summary>
        Protected Function LengthOf(ByVal Parts As List(Of PointR()), ByVal CoordinateUnit As MapLengthUnits, ByVal LengthUnitIndex As Integer) As Double
            Dim total As Double = 0
            For Each part As PointR() In InMetres(Parts, CoordinateUnit)
                total += PathLength(part)
            Next
            Return InLengthUnit(total, LengthUnitIndex)
        End Function

        Friend Shared Function PathLength(ByVal Part As PointR()) As Double
            Dim total As Double = 0
            For i As Integer = 1 To Part.Length - 1
                total += Math.Sqrt((Part(i).X - Part(i - 1).X) ^ 2 + (Part(i).Y - Part(i - 1).Y) ^ 2)
            Next
            Return total
        End Function
    End Class

    Public MustInherit Class BaseAreaShape
        Inherits BaseShape

        ''' <summary>The outer ring first, then any holes; each ring closed.</summary>
        Public MustOverride Function Rings() As List(Of PointR())

        Friend Overrides Function Parts() As List(Of PointR())
            Return Rings()
        End Function

        ''' <summary>Twice the signed area of a closed ring (shoelace).</summary>
        Private Shared Function DoubleArea(ByVal Ring As PointR()) As Double
            Dim sum As Double = 0
            For i As Integer = 1 To Ring.Length - 1
                sum += Ring(i - 1).X * Ring(i).Y - Ring(i).X * Ring(i - 1).Y
            Next
            Return sum
        End Function

        ''' <summary>The outer ring's area less its holes', in the unit at AreaUnitIndex.</summary>
        Public Function Area(ByVal CoordinateUnit As MapLengthUnits, ByVal AreaUnitIndex As Integer) As Double
            Dim rings As List(Of PointR()) = InMetres(Me.Rings(), CoordinateUnit)
            Dim squareMetres As Double = Math.Abs(DoubleArea(rings(0))) / 2
            For i As Integer = 1 To rings.Count - 1
                squareMetres -= Math.Abs(DoubleArea(rings(i))) / 2
            Next
            Return InAreaUnit(squareMetres, AreaUnitIndex)
        End Function

        Public Function Perimeter(ByVal CoordinateUnit As MapLengthUnits, ByVal LengthUnitIndex As Integer) As Double
            Return LengthOf(Rings(), CoordinateUnit, LengthUnitIndex)
        End Function

        ''' <summary>The centre of mass of the outer ring, in the shape's own coordinates.</summary>
        Public Function Centroid(ByVal CoordinateUnit As MapLengthUnits) As PointShape
            Dim ring As PointR() = Rings()(0)
            Dim x As Double = 0
            Dim y As Double = 0
            For i As Integer = 1 To ring.Length - 1
                Dim cross As Double = ring(i - 1).X * ring(i).Y - ring(i).X * ring(i - 1).Y
                x += (ring(i - 1).X + ring(i).X) * cross
                y += (ring(i - 1).Y + ring(i).Y) * cross
            Next
            Dim sixArea As Double = 3 * DoubleArea(ring)
            Return New PointShape(x / sixArea, y / sixArea)
        End Function
    End Class

    Public Class Polygon
        Inherits BaseAreaShape

        Public ReadOnly RingList As New List(Of PointR())

        Public Overrides Function Rings() As List(Of PointR())
            Return RingList
        End Function

        Protected Overrides Sub ReadXml(ByVal Element As XElement)
            For Each ring As XElement In Element.Elements("Ring")
                RingList.Add(PointsIn(ring))
            Next
        End Sub
    End Class

    Public Class StraightRectangle
        Inherits BaseAreaShape

        Private mRectangle As RectangleR

        Public Sub New()
        End Sub

        Public Sub New(ByVal Left As Double, ByVal Top As Double, ByVal Right As Double, ByVal Bottom As Double)
            mRectangle = New RectangleR(Left, Top, Right, Bottom)
        End Sub

        Public Overrides Function Rings() As List(Of PointR())
            Dim r As RectangleR = mRectangle
            Return New List(Of PointR()) From {New PointR() {New PointR(r.Left, r.Top), New PointR(r.Right, r.Top), New PointR(r.Right, r.Bottom), New PointR(r.Left, r.Bottom), New PointR(r.Left, r.Top)}}
        End Function

        Protected Overrides Sub ReadXml(ByVal Element As XElement)
            mRectangle = New RectangleR(CDbl(Element.Attribute("Left")), CDbl(Element.Attribute("Top")), CDbl(Element.Attribute("Right")), CDbl(Element.Attribute("Bottom")))
        End Sub

        Public ReadOnly Property UpperLeftPoint() As PointShape
            Get
                Return New PointShape(mRectangle.Left, mRectangle.Top)
            End Get
        End Property

        Public ReadOnly Property LowerRightPoint() As PointShape
            Get
                Return New PointShape(mRectangle.Right, mRectangle.Bottom)
            End Get
        End Property

        Public ReadOnly Property Center() As PointShape
            Get
                Return New PointShape(mRectangle.Center.X, mRectangle.Center.Y)
            End Get
        End Property

        Public Function ToRectangleR() As RectangleR
            Return mRectangle
        End Function
    End Class

    ''' <summary>An ellipse about its centre, its width and height in the coordinates' unit.</summary>
    Public Class Ellipse
        Inherits BaseAreaShape

        Private mCenter As PointR
        Private mWidth As Double
        Private mHeight As Double

        ''' <summary>The outline as a closed ring of 360 points.</summary>
        Public Overrides Function Rings() As List(Of PointR())
            Dim ring(360) As PointR
            For i As Integer = 0 To 360
                ring(i) = New PointR(mCenter.X + mWidth / 2 * Math.Cos(i * Math.PI / 180), mCenter.Y + mHeight / 2 * Math.Sin(i * Math.PI / 180))
            Next
            Return New List(Of PointR()) From {ring}
        End Function

        Protected Overrides Sub ReadXml(ByVal Element As XElement)
            mCenter = New PointR(CDbl(Element.Attribute("X")), CDbl(Element.Attribute("Y")))
            mWidth = CDbl(Element.Attribute("Width"))
            mHeight = CDbl(Element.Attribute("Height"))
        End Sub
    End Class

    Public MustInherit Class BaseLineShape
        Inherits BaseShape

        Public MustOverride Function Lines() As List(Of PointR())

        Friend Overrides Function Parts() As List(Of PointR())
            Return Lines()
        End Function

        ''' <summary>
        ''' The point that share of the way along the lines, end to end, and the unit direction of the
        ''' segment it lies on.
        ''' </summary>
        Friend Function PointAlong(ByVal Share As Double, ByRef Direction As PointR) As PointR
            Dim points As List(Of PointR) = AllPoints()
            Dim remaining As Double = Share * PathLength(points.ToArray())
            For i As Integer = 1 To points.Count - 1
                Dim segment As Double = PathLength(New PointR() {points(i - 1), points(i)})
                If segment > 0 AndAlso (remaining <= segment OrElse i = points.Count - 1) Then
                    Direction = New PointR((points(i).X - points(i - 1).X) / segment, (points(i).Y - points(i - 1).Y) / segment)
                    Return New PointR(points(i - 1).X + Direction.X * remaining, points(i - 1).Y + Direction.Y * remaining)
                End If
                remaining -= segment
            Next
            Return points(0)
        End Function

        Public Function Length(ByVal CoordinateUnit As MapLengthUnits, ByVal LengthUnitIndex As Integer) As Double
            Return LengthOf(Lines(), CoordinateUnit, LengthUnitIndex)
        End Function
    End Class

    Public Class LineShape
        Inherits BaseLineShape

        Public Points As PointR() = New PointR() {}

        Public Overrides Function Lines() As List(Of PointR())
            Return New List(Of PointR()) From {Points}
        End Function

        Protected Overrides Sub ReadXml(ByVal Element As XElement)
            Points = PointsIn(Element)
        End Sub
    End Class

    Public Class MultiLine
        Inherits BaseLineShape

        Public ReadOnly LineList As New List(Of PointR())

        Public Overrides Function Lines() As List(Of PointR())
            Return LineList
        End Function

        Protected Overrides Sub ReadXml(ByVal Element As XElement)
            For Each line As XElement In Element.Elements("Line")
                LineList.Add(PointsIn(line))
            Next
        End Sub
    End Class

    Public MustInherit Class BasePointShape
        Inherits BaseShape
    End Class

    Public Class PointShape
        Inherits BasePointShape

        Public X As Double
        Public Y As Double

        Public Sub New()
        End Sub

        Public Sub New(ByVal X As Double, ByVal Y As Double)
            Me.X = X
            Me.Y = Y
        End Sub

        Friend Overrides Function Parts() As List(Of PointR())
            Return New List(Of PointR()) From {New PointR() {New PointR(X, Y)}}
        End Function

        Protected Overrides Sub ReadXml(ByVal Element As XElement)
            X = CDbl(Element.Attribute("X"))
            Y = CDbl(Element.Attribute("Y"))
        End Sub
    End Class

    Public Class MultiPoint
        Inherits BasePointShape

        Public ReadOnly Points As New List(Of PointR)

        Friend Overrides Function Parts() As List(Of PointR())
            Return New List(Of PointR()) From {Points.ToArray()}
        End Function

        Protected Overrides Sub ReadXml(ByVal Element As XElement)
            Points.AddRange(PointsIn(Element))
        End Sub

        ''' <summary>The mean of the points.</summary>
        Public Function Centroid() As PointShape
            Dim x As Double = 0
            Dim y As Double = 0
            For Each p As PointR In Points
                x += p.X
                y += p.Y
            Next
            Return New PointShape(x / Points.Count, y / Points.Count)
        End Function
    End Class

End Namespace
