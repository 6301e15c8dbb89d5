' Stand-in for the map engine's geocoding part (namespace MapSuite.Geocoding) that GeoCoderApp of
' 004_SampleApps calls: the address definition and its fields, matched by Layer.GeoCoderQuery
' against the records of the layer's own attribute table.
Imports MapSuite.Geometry

Namespace MapSuite.Geocoding

    Public Class AddressDefinition
        Public RequiredMatchWeight As Integer
        Public MaxResults As Integer
        Public AddressFields As New List(Of AddressField)
        Private mOffsetMetres As Double

        ''' <summary>
        ''' How far the exact point lies beside its street. The coordinates are decimal degrees whatever
        ''' MapUnit says; the distance is read in DistanceUnit.
        ''' </summary>
        Public Sub SetOffset(ByVal Distance As Double, ByVal MapUnit As MapLengthUnits, ByVal DistanceUnit As MapLengthUnits)
            mOffsetMetres = Distance * MetresIn(DistanceUnit)
        End Sub

        ''' <summary>
        ''' The records whose matching fields weigh at least RequiredMatchWeight, best first, at most
        ''' MaxResults: their fields, then MatchWeight, RecordNumber, BaseShape and ExactPoint (empty
        ''' when no house number matched).
        ''' </summary>
        Friend Function Query(ByVal Records As DataTable, ByVal Shapes As List(Of BaseShape), ByVal Address As String) As DataTable
            Dim input As New AddressWords(Address, AddressFields)
            ' A formal field listed before the street name field reads the words before the name.
            Dim beforeName As Boolean = True
            For Each field As AddressField In AddressFields
                If TypeOf field Is StreeNameAddressField Then beforeName = False
                If TypeOf field Is FormalAddressField Then CType(field, FormalAddressField).BeforeStreetName = beforeName
            Next
            Dim result As DataTable = Records.Clone()
            result.Columns.Add("MatchWeight", GetType(Integer))
            result.Columns.Add("RecordNumber", GetType(Integer))
            result.Columns.Add("BaseShape", GetType(Object))
            result.Columns.Add("ExactPoint", GetType(Object))
            ' The indexes of the records that weigh enough, heaviest first; equal weights keep their order.
            Dim weights(Records.Rows.Count - 1) As Integer
            Dim found As New List(Of Integer)
            For i As Integer = 0 To Records.Rows.Count - 1
                For Each field As AddressField In AddressFields
                    If field.Matches(Records.Rows(i), input) Then weights(i) += field.MatchWeight
                Next
                If weights(i) >= RequiredMatchWeight Then
                    Dim at As Integer = found.Count
                    Do While at > 0 AndAlso weights(found(at - 1)) < weights(i)
                        at -= 1
                    Loop
                    found.Insert(at, i)
                End If
            Next
            For k As Integer = 0 To Math.Min(MaxResults, found.Count) - 1
                Dim i As Integer = found(k)
                Dim values As New List(Of Object)(Records.Rows(i).ItemArray)
                values.Add(weights(i))
                values.Add(i + 1)
                values.Add(Shapes(i))
                Dim exact As Object = DBNull.Value
                For Each field As AddressField In AddressFields
                    If TypeOf field Is LeftRightFromToHouseNumberAddressField AndAlso exact Is DBNull.Value Then
                        Dim point As PointShape = CType(field, LeftRightFromToHouseNumberAddressField).ExactPoint(Records.Rows(i), input, CType(Shapes(i), BaseLineShape), mOffsetMetres)
                        If point IsNot Nothing Then exact = point
                    End If
                Next
                values.Add(exact)
                result.Rows.Add(values.ToArray())
            Next
            Return result
        End Function
    End Class

    ''' <summary>
    ''' An address split into its house number (the first all-digit word, -1 without one) and its
    ''' words in capitals; the street name is made of the words that no formal field knows, and
    ''' the known words stand before or after it.
    ''' </summary>
    Friend Class AddressWords
        Friend HouseNumber As Integer = -1
        Friend StreetName As String
        Friend BeforeName As New List(Of String)
        Friend AfterName As New List(Of String)

        Friend Sub New(ByVal Address As String, ByVal Fields As List(Of AddressField))
            Dim name As New List(Of String)
            For Each word As String In Address.ToUpperInvariant().Split(New Char() {" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                ' A first word of digits alone is the house number.
                If HouseNumber < 0 AndAlso name.Count = 0 AndAlso BeforeName.Count = 0 AndAlso Not word Like "*[!0-9]*" Then
                    HouseNumber = CInt(word)
                ElseIf Not Known(word, Fields) Then
                    name.Add(word)
                ElseIf name.Count = 0 Then
                    BeforeName.Add(word)
                Else
                    AfterName.Add(word)
                End If
            Next
            StreetName = String.Join(" ", name)
        End Sub

        Private Shared Function Known(ByVal Word As String, ByVal Fields As List(Of AddressField)) As Boolean
            For Each field As AddressField In Fields
                If TypeOf field Is FormalAddressField Then
                    For Each item As FormalItem In CType(field, FormalAddressField).FormalItems
                        If item.Input.ToUpperInvariant() = Word Then Return True
                    Next
                End If
            Next
            Return False
        End Function
    End Class

    Public MustInherit Class AddressField
        Public Name As String
        Public MatchWeight As Integer

        ''' <summary>Whether this field of the record matches the address.</summary>
        Friend MustOverride Function Matches(ByVal Record As DataRow, ByVal Address As AddressWords) As Boolean

        Protected Shared Function Text(ByVal Record As DataRow, ByVal FieldName As String) As String
            Return Record(FieldName).ToString().Trim().ToUpperInvariant()
        End Function
    End Class

    Public Class LeftRightFromToHouseNumberAddressField
        Inherits AddressField

        Public FromLeftFieldName As String
        Public ToLeftFieldName As String
        Public FromRightFieldName As String
        Public ToRightFieldName As String

        ''' <summary>
        ''' The from and to numbers of the side whose range holds the house number, its numbers odd or
        ''' even as the side's from number is; Nothing when neither side holds it.
        ''' </summary>
        Private Function SideOf(ByVal Record As DataRow, ByVal HouseNumber As Integer, ByRef IsLeft As Boolean) As Double()
            Dim fields(,) As String = {{FromLeftFieldName, ToLeftFieldName}, {FromRightFieldName, ToRightFieldName}}
            For side As Integer = 0 To 1
                Dim from As Integer = CInt(Record(fields(side, 0)))
                Dim [to] As Integer = CInt(Record(fields(side, 1)))
                If HouseNumber >= Math.Min(from, [to]) AndAlso HouseNumber <= Math.Max(from, [to]) AndAlso (HouseNumber - from) Mod 2 = 0 Then
                    IsLeft = (side = 0)
                    Return New Double() {from, [to]}
                End If
            Next
            Return Nothing
        End Function

        Friend Overrides Function Matches(ByVal Record As DataRow, ByVal Address As AddressWords) As Boolean
            Return SideOf(Record, Address.HouseNumber, False) IsNot Nothing
        End Function

        ''' <summary>
        ''' The point along the street as far from its first vertex as the house number lies from the
        ''' side's from number towards its to number, moved OffsetMetres to that side (left or right
        ''' of the street's direction). Nothing when no range holds the number.
        ''' </summary>
        Friend Function ExactPoint(ByVal Record As DataRow, ByVal Address As AddressWords, ByVal Street As BaseLineShape, ByVal OffsetMetres As Double) As PointShape
            Dim isLeft As Boolean
            Dim range() As Double = SideOf(Record, Address.HouseNumber, isLeft)
            If range Is Nothing Then Return Nothing
            Dim share As Double = 0.5
            If range(1) <> range(0) Then share = (Address.HouseNumber - range(0)) / (range(1) - range(0))
            Dim direction As PointR
            Dim onStreet As PointR = Street.PointAlong(share, direction)
            ' The left of the direction (dx, dy) is (-dy, dx); degrees of longitude shrink by the latitude's cosine.
            Dim side As Double = -1
            If isLeft Then side = 1
            Dim metresPerDegree As Double = MetresIn(MapLengthUnits.DecimalDegrees)
            Return New PointShape(onStreet.X - side * direction.Y * OffsetMetres / (metresPerDegree * Math.Cos(onStreet.Y * Math.PI / 180)), onStreet.Y + side * direction.X * OffsetMetres / metresPerDegree)
        End Function
    End Class

    Public Class FormalItem
        Public Input As String
        Public Formal As String

        Public Sub New(ByVal Input As String, ByVal Formal As String)
            Me.Input = Input
            Me.Formal = Formal
        End Sub
    End Class

    Public Class FormalAddressField
        Inherits AddressField

        Public FieldName As String
        Public FormalItems As New List(Of FormalItem)
        ''' <summary>Set by the definition: this field stands before its street name field.</summary>
        Friend BeforeStreetName As Boolean

        ''' <summary>
        ''' Some word of the address on this field's side of the street name, in its stored form,
        ''' is the record's value.
        ''' </summary>
        Friend Overrides Function Matches(ByVal Record As DataRow, ByVal Address As AddressWords) As Boolean
            Dim value As String = Text(Record, FieldName)
            Dim words As List(Of String) = Address.AfterName
            If BeforeStreetName Then words = Address.BeforeName
            For Each item As FormalItem In FormalItems
                If value <> "" AndAlso item.Formal.ToUpperInvariant() = value AndAlso words.Contains(item.Input.ToUpperInvariant()) Then Return True
            Next
            Return False
        End Function
    End Class

    Public Class StreeNameAddressField
        Inherits AddressField

        Public Enum SpecialMatchTypes
            None
            StartsWith
        End Enum

        Public FieldName As String
        Public MatchPercentage As Integer
        Public SpecialMatchType As SpecialMatchTypes

        ''' <summary>
        ''' The address's street name is at least MatchPercentage alike to the record's (100 less the
        ''' share of letters to change); with StartsWith, to as much of the record's name as it is long.
        ''' </summary>
        Friend Overrides Function Matches(ByVal Record As DataRow, ByVal Address As AddressWords) As Boolean
            Dim wanted As String = Address.StreetName
            Dim stored As String = Text(Record, FieldName)
            If wanted = "" OrElse stored = "" Then Return False
            If SpecialMatchType = SpecialMatchTypes.StartsWith AndAlso stored.Length > wanted.Length Then stored = stored.Substring(0, wanted.Length)
            Return 100 * (1 - Changes(wanted, stored) / Math.Max(wanted.Length, stored.Length)) >= MatchPercentage
        End Function

        ''' <summary>The fewest letters to insert, delete or replace to turn one word into the other.</summary>
        Private Shared Function Changes(ByVal A As String, ByVal B As String) As Integer
            Dim previous(B.Length) As Integer
            For j As Integer = 0 To B.Length
                previous(j) = j
            Next
            For i As Integer = 1 To A.Length
                Dim current(B.Length) As Integer
                current(0) = i
                For j As Integer = 1 To B.Length
                    Dim replace As Integer = 1
                    If A(i - 1) = B(j - 1) Then replace = 0
                    current(j) = Math.Min(Math.Min(previous(j) + 1, current(j - 1) + 1), previous(j - 1) + replace)
                Next
                previous = current
            Next
            Return previous(B.Length)
        End Function
    End Class

End Namespace
