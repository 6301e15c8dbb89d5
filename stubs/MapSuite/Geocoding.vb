' Stand-in for the map engine's geocoding part (namespace MapSuite.Geocoding) that GeoCoderApp of
' 004_SampleApps calls: the address definition and its fields, which Layer.GeoCoderQuery reads.
Imports MapSuite.Geometry

Namespace MapSuite.Geocoding

    Public Class AddressDefinition
        Public RequiredMatchWeight As Integer
        Public MaxResults As Integer
        Public AddressFields As New List(Of AddressField)
        Friend OffsetDistance As Double
        Friend OffsetDistanceUnit As MapLengthUnits
        Friend OffsetMapUnit As MapLengthUnits

        Public Sub SetOffset(ByVal Distance As Double, ByVal MapUnit As MapLengthUnits, ByVal DistanceUnit As MapLengthUnits)
            OffsetDistance = Distance
            OffsetMapUnit = MapUnit
            OffsetDistanceUnit = DistanceUnit
        End Sub
    End Class

    Public MustInherit Class AddressField
        Public Name As String
        Public MatchWeight As Integer
    End Class

    Public Class LeftRightFromToHouseNumberAddressField
        Inherits AddressField

        Public FromLeftFieldName As String
        Public ToLeftFieldName As String
        Public FromRightFieldName As String
        Public ToRightFieldName As String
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
    End Class

End Namespace
