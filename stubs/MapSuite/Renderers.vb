' Stand-in for the map engine's renderers (namespace MapSuite) that the forms of 004_SampleApps
' call. A symbol renderer picks the symbols of one record; a label renderer picks its text symbols
' and the text.
Namespace MapSuite

    Public Class SymbolRenderer
        Private mSymbols As New SymbolCollection

        Protected Sub New()
        End Sub

        Public Sub New(ByVal Symbol As BaseSymbol)
            mSymbols.Add(Symbol)
        End Sub

        Public Sub New(ByVal Symbols As SymbolCollection)
            mSymbols = Symbols
        End Sub

        ''' <summary>The symbols that draw this record, in drawing order; none leaves it undrawn.</summary>
        Friend Overridable Function SymbolsFor(ByVal Record As DataRow) As SymbolCollection
            Return mSymbols
        End Function
    End Class

    Public Class SymbolValueCollection
        Inherits List(Of SymbolValueRenderer.Value)
    End Class

    Public Class SymbolValueRenderer
        Inherits SymbolRenderer

        Private mFieldName As String
        Private mValues As SymbolValueCollection

        Public Class Value
            Public FieldValue As String
            Public Symbols As New SymbolCollection

            Public Sub New(ByVal FieldValue As String, ByVal Symbol As BaseSymbol)
                Me.FieldValue = FieldValue
                Symbols.Add(Symbol)
            End Sub
        End Class

        Public Sub New(ByVal FieldName As String, ByVal Values As SymbolValueCollection)
            mFieldName = FieldName
            mValues = Values
        End Sub

        Friend Overrides Function SymbolsFor(ByVal Record As DataRow) As SymbolCollection
            Dim text As String = Record(mFieldName).ToString()
            For Each v As Value In mValues
                If v.FieldValue = text Then Return v.Symbols
            Next
            Return New SymbolCollection
        End Function
    End Class

    Public Class SymbolClassBreakCollection
        Inherits List(Of SymbolClassBreakRenderer.ClassBreak)
    End Class

    Public Class SymbolClassBreakRenderer
        Inherits SymbolRenderer

        Private mFieldName As String
        Private mBreaks As SymbolClassBreakCollection

        ''' <summary>The upper bound of a class and the symbol of the values up to it.</summary>
        Public Class ClassBreak
            Public Value As Double
            Public Symbol As BaseSymbol

            Public Sub New(ByVal Value As Double, ByVal Symbol As BaseSymbol)
                Me.Value = Value
                Me.Symbol = Symbol
            End Sub
        End Class

        ''' <summary>The last break: up to its value the below symbol, above it the above symbol.</summary>
        Public Class ClassBreakCap
            Inherits ClassBreak

            Public AboveSymbol As BaseSymbol

            Public Sub New(ByVal Value As Double, ByVal AboveSymbol As BaseSymbol, ByVal BelowSymbol As BaseSymbol)
                MyBase.New(Value, BelowSymbol)
                Me.AboveSymbol = AboveSymbol
            End Sub
        End Class

        Public Sub New(ByVal FieldName As String, ByVal Breaks As SymbolClassBreakCollection)
            mFieldName = FieldName
            mBreaks = Breaks
        End Sub

        ''' <summary>
        ''' The symbol of the lowest break at or above the value; above every break, the above
        ''' symbol of the highest when that is a cap. Of equal breaks the first added is lower.
        ''' </summary>
        Friend Overrides Function SymbolsFor(ByVal Record As DataRow) As SymbolCollection
            Dim picked As New SymbolCollection
            Dim value As Double = CDbl(Record(mFieldName))
            Dim lowestAbove As ClassBreak = Nothing
            Dim highest As ClassBreak = Nothing
            For Each b As ClassBreak In mBreaks
                If value <= b.Value AndAlso (lowestAbove Is Nothing OrElse b.Value < lowestAbove.Value) Then lowestAbove = b
                If highest Is Nothing OrElse b.Value >= highest.Value Then highest = b
            Next
            If lowestAbove IsNot Nothing Then
                picked.Add(lowestAbove.Symbol)
            ElseIf TypeOf highest Is ClassBreakCap Then
                picked.Add(CType(highest, ClassBreakCap).AboveSymbol)
            End If
            Return picked
        End Function
    End Class

    Public Class LabelRenderer
        Public Active As Boolean = True
        Public TextFieldName As String
        Public Symbols As New TextSymbolCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal TextFieldName As String, ByVal Symbol As TextSymbol)
            Me.TextFieldName = TextFieldName
            Symbols.Add(Symbol)
        End Sub

        Public Sub New(ByVal TextFieldName As String, ByVal Symbols As TextSymbolCollection)
            Me.TextFieldName = TextFieldName
            Me.Symbols = Symbols
        End Sub

        ''' <summary>The text symbols that label this record, in drawing order.</summary>
        Friend Overridable Function SymbolsFor(ByVal Record As DataRow) As TextSymbolCollection
            Return Symbols
        End Function
    End Class

    Public Class LabelValueCollection
        Inherits List(Of LabelValueRenderer.LabelValue)
    End Class

    ''' <summary>Labels only the records whose value field matches one of its label values.</summary>
    Public Class LabelValueRenderer
        Inherits LabelRenderer

        Private mValueFieldName As String
        Private mValues As LabelValueCollection

        Public Class LabelValue
            Public FieldValue As String
            Public Symbol As TextSymbol

            Public Sub New(ByVal FieldValue As String, ByVal Symbol As TextSymbol)
                Me.FieldValue = FieldValue
                Me.Symbol = Symbol
            End Sub
        End Class

        Public Sub New(ByVal ValueFieldName As String, ByVal TextFieldName As String, ByVal Values As LabelValueCollection)
            mValueFieldName = ValueFieldName
            Me.TextFieldName = TextFieldName
            mValues = Values
        End Sub

        Friend Overrides Function SymbolsFor(ByVal Record As DataRow) As TextSymbolCollection
            Dim picked As New TextSymbolCollection
            Dim text As String = Record(mValueFieldName).ToString()
            For Each v As LabelValue In mValues
                If v.FieldValue = text Then picked.Add(v.Symbol)
            Next
            Return picked
        End Function
    End Class

End Namespace
