' Stand-in for the map engine's layers (namespace MapSuite) that the forms of 004_SampleApps call:
' a shapefile layer read through NetTopologySuite, its attribute table queried through System.Data,
' its thresholds, selection and the collection the engine keeps them in.
Imports System.Text.RegularExpressions
Imports MapSuite.Geometry
Imports NetTopologySuite.Geometries

Namespace MapSuite

    Public Class Layer
        Public ShapeName As String
        Public ThresholdUnit As ThresholdUnits = ThresholdUnits.Meters
        Public Thresholds As New List(Of Threshold)
        Public SelectSymbols As New SymbolCollection

        Private mTable As DataTable
        Private mShapes As New List(Of BaseShape)
        Private mSelected As New List(Of Integer)
        Private mExtent As RectangleR

        ''' <summary>Reads the shapefile and its .dbf; a record's id is its 1-based position.</summary>
        Public Sub New(ByVal FileName As String)
            Dim path As String = FileName.Replace("\"c, IO.Path.DirectorySeparatorChar)
            ShapeName = IO.Path.GetFileNameWithoutExtension(path)
            mTable = New DataTable(ShapeName)
            Dim points As New List(Of PointR)
            For Each feature As NetTopologySuite.Features.Feature In NetTopologySuite.IO.Esri.Shapefile.ReadAllFeatures(path)
                Dim names() As String = feature.Attributes.GetNames()
                If mTable.Columns.Count = 0 Then
                    For Each name As String In names
                        mTable.Columns.Add(name, feature.Attributes(name).GetType())
                    Next
                End If
                mTable.Rows.Add(feature.Attributes.GetValues())
                Dim shape As BaseShape = ToShape(feature.Geometry)
                mShapes.Add(shape)
                points.AddRange(shape.AllPoints())
            Next
            mExtent = BaseShape.BoundsOf(points)
        End Sub

        Private Shared Function ToPoints(ByVal Coordinates As Coordinate()) As PointR()
            Dim points(Coordinates.Length - 1) As PointR
            For i As Integer = 0 To Coordinates.Length - 1
                points(i) = New PointR(Coordinates(i).X, Coordinates(i).Y)
            Next
            Return points
        End Function

        Private Shared Function ToShape(ByVal Shape As NetTopologySuite.Geometries.Geometry) As BaseShape
            If TypeOf Shape Is NetTopologySuite.Geometries.Point Then
                Return New PointShape(Shape.Coordinate.X, Shape.Coordinate.Y)
            ElseIf TypeOf Shape Is NetTopologySuite.Geometries.MultiPoint Then
                Dim multiPoint As New Geometry.MultiPoint
                multiPoint.Points.AddRange(ToPoints(Shape.Coordinates))
                Return multiPoint
            ElseIf TypeOf Shape Is NetTopologySuite.Geometries.ILineal Then
                Dim multiLine As New MultiLine
                For i As Integer = 0 To Shape.NumGeometries - 1
                    multiLine.LineList.Add(ToPoints(Shape.GetGeometryN(i).Coordinates))
                Next
                Return multiLine
            Else
                Dim polygon As New Geometry.Polygon
                For i As Integer = 0 To Shape.NumGeometries - 1
                    Dim part As NetTopologySuite.Geometries.Polygon = CType(Shape.GetGeometryN(i), NetTopologySuite.Geometries.Polygon)
                    polygon.RingList.Add(ToPoints(part.ExteriorRing.Coordinates))
                    For Each hole As LineString In part.InteriorRings
                        polygon.RingList.Add(ToPoints(hole.Coordinates))
                    Next
                Next
                Return polygon
            End If
        End Function

        Public ReadOnly Property Extent() As RectangleR
            Get
                Return mExtent
            End Get
        End Property

        Friend ReadOnly Property Records() As DataTable
            Get
                Return mTable
            End Get
        End Property

        Friend ReadOnly Property Shapes() As List(Of BaseShape)
            Get
                Return mShapes
            End Get
        End Property

        ''' <summary>
        ''' Runs "Select * from ShapeName [where ...] [order by ...]" on the attribute table. The
        ''' result holds the fields, then the record id under IdName, then (WithShapes) the shape.
        ''' </summary>
        Public Function SQLQuery(ByVal SQL As String, ByVal WithShapes As Boolean, ByVal IdName As String) As DataTable
            Dim query As Match = Regex.Match(SQL, "^\s*select\s+\*\s+from\s+(\w+)(?:\s+where\s+(.+?))?(?:\s+order\s+by\s+(.+?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not query.Success Then Throw New ArgumentException("The query must read ""Select * from " & ShapeName & " [where ...] [order by ...]"": " & SQL)
            If String.Compare(query.Groups(1).Value, ShapeName, True) <> 0 Then Throw New ArgumentException("Unknown table " & query.Groups(1).Value & "; this layer is " & ShapeName & ".")
            Dim rows() As DataRow = mTable.Select(query.Groups(2).Value, query.Groups(3).Value)
            Dim result As DataTable = mTable.Clone()
            result.Columns.Add(IdName, GetType(Integer))
            If WithShapes Then result.Columns.Add("Shape", GetType(Object))
            For Each row As DataRow In rows
                Dim id As Integer = mTable.Rows.IndexOf(row) + 1
                Dim values As New List(Of Object)(row.ItemArray)
                values.Add(id)
                If WithShapes Then values.Add(GetShape(id))
                result.Rows.Add(values.ToArray())
            Next
            Return result
        End Function

        ''' <summary>The ids of the records that the query matches.</summary>
        Public Function SQLQuery(ByVal SQL As String, ByVal IdName As String) As Integer()
            Dim ids As New List(Of Integer)
            For Each row As DataRow In SQLQuery(SQL, False, IdName).Rows
                ids.Add(CInt(row(IdName)))
            Next
            Return ids.ToArray()
        End Function

        ''' <summary>Makes these records the selection, drawn with SelectSymbols.</summary>
        Public Sub Selects(ByVal Ids() As Integer)
            mSelected = New List(Of Integer)(Ids)
        End Sub

        Public Sub Selects(ByVal Id As Object)
            Selects(New Integer() {CInt(Id)})
        End Sub

        Public Sub Deselects()
            mSelected.Clear()
        End Sub

        Public Function GetSelected() As Integer()
            Return mSelected.ToArray()
        End Function

        Public Function GetShape(ByVal Id As Integer) As BaseShape
            Return mShapes(Id - 1)
        End Function

        ''' <summary>
        ''' Geocodes the address against this layer's own attribute table, which holds the fields of
        ''' the database the connection string names (that Jet database can't be opened here).
        ''' </summary>
        Public Function GeoCoderQuery(ByVal Address As String, ByVal Definition As Geocoding.AddressDefinition, ByVal IndexName As String, ByVal ConnectionString As String) As DataTable
            Return Definition.Query(mTable, mShapes, Address)
        End Function
    End Class

    Public Class LayerCollection
        Inherits List(Of Layer)

        Private mKeys As New Dictionary(Of String, Layer)

        Public Overloads Sub Add(ByVal Key As String, ByVal Layer As Layer)
            Add(Layer)
            mKeys.Add(Key, Layer)
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal Key As String) As Layer
            Get
                Return mKeys(Key)
            End Get
        End Property
    End Class

    ''' <summary>Keeps labels from repeating: once a map, or once a quarter of the image.</summary>
    Public Class Labeler
        Public AllowDuplicate As Boolean = True
        Public AllowDuplicateInQuadrant As Boolean = True
        Public Randomize As Boolean
    End Class

    ''' <summary>Draws its renderers while the map's scale lies from Lower up to Upper.</summary>
    Public Class Threshold
        Public Upper As Double
        Public Lower As Double
        Public SymbolRenderers As New List(Of SymbolRenderer)
        Public LabelRenderers As New List(Of LabelRenderer)
        Public DefaultLabeler As New Labeler

        Public Sub New(ByVal Upper As Double)
            Me.New(Upper, 0)
        End Sub

        Public Sub New(ByVal Upper As Double, ByVal Lower As Double)
            Me.Upper = Upper
            Me.Lower = Lower
        End Sub

        Friend Function Contains(ByVal Scale As Double) As Boolean
            Return Scale >= Lower AndAlso Scale < Upper
        End Function
    End Class

    ''' <summary>
    ''' A raster placed by its world file: .ecw and .sid read through GeoImage (its size, resolution
    ''' and upper-left origin), any other image through System.Drawing and the world file beside it
    ''' (.tfw for .tif: the extension's first and last letters and a w).
    ''' </summary>
    Public Class ImageLayer
        Private mGeoImage As MapSuiteGeoRaster.GeoImage
        Private mBitmap As Bitmap
        Private mExtent As RectangleR
        Private mPixelWidth As Double
        Private mPixelHeight As Double

        Public Sub New(ByVal FileName As String)
            Dim path As String = FileName.Replace("\"c, IO.Path.DirectorySeparatorChar)
            Dim extension As String = IO.Path.GetExtension(path).ToLowerInvariant()
            Dim width As Integer
            Dim height As Integer
            Dim left As Double
            Dim top As Double
            If extension = ".ecw" OrElse extension = ".sid" Then
                mGeoImage = New MapSuiteGeoRaster.GeoImage()
                If Not mGeoImage.LoadFile(path) Then Throw New IO.IOException("Cannot read the raster " & FileName)
                width = mGeoImage.GetWidth()
                height = mGeoImage.GetHeight()
                mGeoImage.GetXResolution(mPixelWidth)
                mGeoImage.GetYResolution(mPixelHeight)
                mGeoImage.GetXU(left)
                mGeoImage.GetYU(top)
            Else
                mBitmap = New Bitmap(path)
                width = mBitmap.Width
                height = mBitmap.Height
                ' World file lines: x resolution, two rotation terms, y resolution, and the x and y
                ' of the centre of the upper-left pixel, half a pixel in from the image's corner.
                Dim world As New List(Of Double)
                For Each line As String In IO.File.ReadAllLines(IO.Path.ChangeExtension(path, extension.Substring(0, 2) & extension.Substring(extension.Length - 1) & "w"))
                    If line.Trim() <> "" Then world.Add(Double.Parse(line, Globalization.CultureInfo.InvariantCulture))
                Next
                mPixelWidth = world(0)
                mPixelHeight = world(3)
                left = world(4) - world(0) / 2
                top = world(5) - world(3) / 2
            End If
            mPixelHeight = Math.Abs(mPixelHeight)
            mExtent = New RectangleR(left, top, left + width * mPixelWidth, top - height * mPixelHeight)
        End Sub

        Friend ReadOnly Property Extent() As RectangleR
            Get
                Return mExtent
            End Get
        End Property

        ''' <summary>Draws the part of the raster in view, resampled to where it lies on the map.</summary>
        Friend Sub Draw(ByVal g As Graphics, ByVal Engine As MapEngine)
            Dim view As RectangleR = Engine.VisibleWorld()
            Dim part As New RectangleR(Math.Max(mExtent.Left, view.Left), Math.Min(mExtent.Top, view.Top), Math.Min(mExtent.Right, view.Right), Math.Max(mExtent.Bottom, view.Bottom))
            If part.Width <= 0 OrElse part.Height <= 0 Then Return
            ' Whole raster pixels only, so that each lands where its world position is.
            Dim source As Rectangle = Rectangle.FromLTRB(CInt(Math.Floor((part.Left - mExtent.Left) / mPixelWidth)), CInt(Math.Floor((mExtent.Top - part.Top) / mPixelHeight)), CInt(Math.Ceiling((part.Right - mExtent.Left) / mPixelWidth)), CInt(Math.Ceiling((mExtent.Top - part.Bottom) / mPixelHeight)))
            Dim screen As RectangleF = Engine.ScreenRectangle(New RectangleR(mExtent.Left + source.Left * mPixelWidth, mExtent.Top - source.Top * mPixelHeight, mExtent.Left + source.Right * mPixelWidth, mExtent.Top - source.Bottom * mPixelHeight))
            If mGeoImage Is Nothing Then
                g.DrawImage(mBitmap, screen, source, GraphicsUnit.Pixel)
            Else
                Dim region As Bitmap = mGeoImage.GetScaledBitmap(source.X, source.Y, source.Width, source.Height, Math.Max(1, CInt(screen.Width)), Math.Max(1, CInt(screen.Height)))
                If region IsNot Nothing Then
                    g.DrawImage(region, screen)
                    region.Dispose()
                End If
            End If
        End Sub
    End Class

    Public Class PointMapShape
        Public Shape As PointShape
        Public Symbol As PointSymbol

        Public Sub New(ByVal Shape As PointShape, ByVal Symbol As PointSymbol)
            Me.Shape = Shape
            Me.Symbol = Symbol
        End Sub
    End Class

End Namespace
