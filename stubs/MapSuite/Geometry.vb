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
            Dim rest As Double = Math.Abs(Value)
            Dim degrees As Integer = CInt(Math.Floor(rest))
            rest = (rest - degrees) * 60
            Dim minutes As Integer = CInt(Math.Floor(rest))
            Dim seconds As Double = (rest - minutes) * 60
            Return IIf(Value < 0, "-", "") & degrees & "°" & minutes.ToString("00") & "'" & seconds.ToString("00.00") & """"
        End Function
    End Class

    Public MustInherit Class BaseShape

        ''' <summary>Every vertex of the shape, used for its envelope.</summary>
        Public MustOverride Function AllPoints() As List(Of PointR)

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

        Public Function FromXMLFile(ByVal FileName As String) As BaseShape
            Throw New NotImplementedException()
        End Function
    End Class

    Public MustInherit Class BaseAreaShape
        Inherits BaseShape

        ''' <summary>The outer ring first, then any holes.</summary>
        Public MustOverride Function Rings() As List(Of PointR())

        Public Overrides Function AllPoints() As List(Of PointR)
            Dim points As New List(Of PointR)
            For Each ring As PointR() In Rings()
                points.AddRange(ring)
            Next
            Return points
        End Function

        Public Function Area(ByVal CoordinateUnit As MapLengthUnits, ByVal AreaUnitIndex As Integer) As Double
            Throw New NotImplementedException()
        End Function

        Public Function Perimeter(ByVal CoordinateUnit As MapLengthUnits, ByVal LengthUnitIndex As Integer) As Double
            Throw New NotImplementedException()
        End Function

        Public Function Centroid(ByVal CoordinateUnit As MapLengthUnits) As PointShape
            Throw New NotImplementedException()
        End Function
    End Class

    Public Class Polygon
        Inherits BaseAreaShape

        Public ReadOnly RingList As New List(Of PointR())

        Public Overrides Function Rings() As List(Of PointR())
            Return RingList
        End Function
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

    Public Class Ellipse
        Inherits BaseAreaShape

        Public Overrides Function Rings() As List(Of PointR())
            Throw New NotImplementedException()
        End Function
    End Class

    Public MustInherit Class BaseLineShape
        Inherits BaseShape

        Public MustOverride Function Lines() As List(Of PointR())

        Public Overrides Function AllPoints() As List(Of PointR)
            Dim points As New List(Of PointR)
            For Each line As PointR() In Lines()
                points.AddRange(line)
            Next
            Return points
        End Function

        Public Function Length(ByVal CoordinateUnit As MapLengthUnits, ByVal LengthUnitIndex As Integer) As Double
            Throw New NotImplementedException()
        End Function
    End Class

    Public Class LineShape
        Inherits BaseLineShape

        Public Points As PointR() = New PointR() {}

        Public Overrides Function Lines() As List(Of PointR())
            Return New List(Of PointR()) From {Points}
        End Function
    End Class

    Public Class MultiLine
        Inherits BaseLineShape

        Public ReadOnly LineList As New List(Of PointR())

        Public Overrides Function Lines() As List(Of PointR())
            Return LineList
        End Function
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

        Public Overrides Function AllPoints() As List(Of PointR)
            Return New List(Of PointR) From {New PointR(X, Y)}
        End Function
    End Class

    Public Class MultiPoint
        Inherits BasePointShape

        Public ReadOnly Points As New List(Of PointR)

        Public Overrides Function AllPoints() As List(Of PointR)
            Return Points
        End Function

        Public Function Centroid() As PointShape
            Throw New NotImplementedException()
        End Function
    End Class

End Namespace
