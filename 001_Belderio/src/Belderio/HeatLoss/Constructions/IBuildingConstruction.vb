Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' Anything that has a thermal resistance and a name: a construction, a layer stack or a plain R value.
    ''' </summary>
    Public Interface IBuildingConstruction
        ''' <summary>Display name.</summary>
        Property Name As String
        ''' <summary>Overall thermal resistance, surface films included.</summary>
        ReadOnly Property Rv As Measure(Of UnitRValue)
        ''' <summary>The element the construction describes.</summary>
        Property StructureType As StructureConstructionTypes
        ''' <summary>The element as text.</summary>
        ReadOnly Property StructureTypeText As String
        ''' <summary>Manual J construction number, where it has one.</summary>
        Property MJCode As String
        ''' <summary>Overall heat transfer coefficient U = 1 / R.</summary>
        ReadOnly Property U_Value As Measure(Of UnitUValue)
        ''' <summary>Solar heat gain coefficient (zero for opaque constructions).</summary>
        ReadOnly Property SHGC As Double
        ''' <summary>Base cooling load temperature difference, where one is set (Nothing otherwise).</summary>
        Property BaseCLTD As Measure(Of UnitTemperatureDiff)
        ''' <summary>True where the other has the same name, element and R value.</summary>
        Function IsEqualTo(other As IBuildingConstruction) As Boolean
    End Interface

    ''' <summary>What the constructions' interface members share.</summary>
    Friend Module ConstructionCompare
        ''' <summary>Same name, element and R value (to 1e-6 RSI).</summary>
        Friend Function SameConstruction(a As IBuildingConstruction, b As IBuildingConstruction) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return False
            If ReferenceEquals(a, b) Then Return True
            Return a.Name = b.Name AndAlso a.StructureType = b.StructureType AndAlso
                Math.Abs(a.Rv.ConvertTo(UnitRValue.RSI) - b.Rv.ConvertTo(UnitRValue.RSI)) < 0.000001 AndAlso
                Math.Abs(a.SHGC - b.SHGC) < 0.000001
        End Function

        ''' <summary>U = 1 / R; an error where the resistance is not positive.</summary>
        Friend Function UFromR(rv As Measure(Of UnitRValue), name As String) As Measure(Of UnitUValue)
            Dim rsi As Double = rv.ConvertTo(UnitRValue.RSI)
            If rsi <= 0 Then Throw New InvalidOperationException("Construction '" & name & "' has no resistance.")
            Return (1.0 / rsi) * UnitUValue.USI
        End Function
    End Module
End Namespace
