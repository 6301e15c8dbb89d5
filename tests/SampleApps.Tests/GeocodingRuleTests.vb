Imports MapSuite
Imports MapSuite.Geocoding
Imports MapSuite.Geometry

''' <summary>How addresses are matched against the Austin streets' own attribute table.</summary>
Public Class GeocodingRuleTests

    Private Shared ReadOnly mStreets As Layer = LoadStreets()

    Private Shared Function LoadStreets() As Layer
        UseProgramFolder()
        Return New Layer("..\sampledata\usa\austin\austinstreets.shp")
    End Function

    ''' <summary>GeoCoderApp's definition in small: weights 5, 5, 80, 5, 5 and 70 required.</summary>
    Private Shared Function Definition(Optional ByVal Required As Integer = 70, Optional ByVal Percentage As Integer = 80, Optional ByVal StartsWith As Boolean = True) As AddressDefinition
        Dim made As New AddressDefinition
        made.RequiredMatchWeight = Required
        made.MaxResults = 10
        made.SetOffset(50, MapLengthUnits.Kilometers, MapLengthUnits.Meters)
        made.AddressFields.Add(New LeftRightFromToHouseNumberAddressField With {.MatchWeight = 5, .FromLeftFieldName = "fraddl", .ToLeftFieldName = "toaddl", .FromRightFieldName = "fraddr", .ToRightFieldName = "toaddr"})
        Dim prefix As New FormalAddressField With {.FieldName = "fedirp", .MatchWeight = 5}
        prefix.FormalItems.Add(New FormalItem("NORTH", "N"))
        made.AddressFields.Add(prefix)
        made.AddressFields.Add(New StreeNameAddressField With {.FieldName = "fename", .MatchWeight = 80, .MatchPercentage = Percentage,
            .SpecialMatchType = If(StartsWith, StreeNameAddressField.SpecialMatchTypes.StartsWith, StreeNameAddressField.SpecialMatchTypes.None)})
        Dim type As New FormalAddressField With {.FieldName = "fetype", .MatchWeight = 5}
        type.FormalItems.Add(New FormalItem("STREET", "ST"))
        type.FormalItems.Add(New FormalItem("STR", "ST"))
        type.FormalItems.Add(New FormalItem("BLVD", "BLVD"))
        made.AddressFields.Add(type)
        Dim suffix As New FormalAddressField With {.FieldName = "fedirs", .MatchWeight = 5}
        suffix.FormalItems.Add(New FormalItem("WEST", "W"))
        made.AddressFields.Add(suffix)
        Return made
    End Function

    Private Shared Function Find(ByVal Address As String, ByVal Definition As AddressDefinition) As DataTable
        Return mStreets.GeoCoderQuery(Address, Definition, "GeoIndexAustin", "")
    End Function

    <Fact>
    Public Sub EachMatchingFieldAddsItsWeightAndOnlyTheRequiredWeightCounts()
        ' House number, street name, STREET as ST and WEST as W: 5 + 80 + 5 + 5.
        Dim found As DataTable = Find("1234 Mary Street West", Definition())
        Assert.Equal(1, found.Rows.Count)
        Assert.Equal("Mary", found.Rows(0)("fename"))
        Assert.Equal(95, found.Rows(0)("MatchWeight"))
        Assert.Same(mStreets.GetShape(CInt(found.Rows(0)("RecordNumber"))), found.Rows(0)("BaseShape"))
        Assert.Equal(85, Find("1234 Mary", Definition()).Rows(0)("MatchWeight"))
        ' 9 is on neither of Lamar's ranges; NORTH as N, the name and BLVD: 5 + 80 + 5.
        Assert.Equal(90, Find("9 North Lamar Blvd", Definition()).Rows(0)("MatchWeight"))
        Assert.Equal(0, Find("1234 Mary Street West", Definition(Required:=96)).Rows.Count)
        ' Without the street name no record reaches 70.
        Assert.Equal(0, Find("1234 Nowhere Street West", Definition()).Rows.Count)
    End Sub

    <Fact>
    Public Sub StreetNamesMatchByPercentageAndByTheirStart()
        Assert.Equal("Lockhart", Find("1 Lockhert", Definition()).Rows(0)("fename"))
        ' One letter of eight changed is 87.5 percent alike.
        Assert.Equal(0, Find("1 Lockhert", Definition(Percentage:=90)).Rows.Count)
        Assert.Equal("Heterick", Find("1500 heter str", Definition()).Rows(0)("fename"))
        Assert.Equal(0, Find("1500 heter str", Definition(StartsWith:=False)).Rows.Count)
    End Sub

    <Fact>
    Public Sub TheExactPointLiesAlongTheStreetByNumberOnItsSide()
        ' Mary St runs north from (-97.73, 30.25) to (-97.73, 30.262): 1201 to 1299 on its left
        ' (west), 1200 to 1298 on its right (east); the point is 50 m beside it.
        Dim metresEast As Double = 50 / (111320 * Math.Cos(30.256 * Math.PI / 180))
        Dim right As PointShape = CType(Find("1250 Mary", Definition()).Rows(0)("ExactPoint"), PointShape)
        Assert.Equal(30.25 + 0.012 * 50 / 98, right.Y, 6)
        Assert.InRange(right.X, -97.73 + metresEast * 0.99, -97.73 + metresEast * 1.01)
        Dim left As PointShape = CType(Find("1249 Mary", Definition()).Rows(0)("ExactPoint"), PointShape)
        Assert.Equal(30.25 + 0.012 * 48 / 98, left.Y, 6)
        Assert.InRange(left.X, -97.73 - metresEast * 1.01, -97.73 - metresEast * 0.99)
        ' A number on neither range leaves the point empty.
        Assert.Equal(DBNull.Value, Find("5000 Mary", Definition()).Rows(0)("ExactPoint"))
    End Sub

End Class
