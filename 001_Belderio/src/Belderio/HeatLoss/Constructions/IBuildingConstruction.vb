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
    End Interface

    ''' <summary>
    ''' A list of constructions with the totals the reports read.
    ''' </summary>
    Public Interface IBuildingConstructionCollection
        Inherits IEnumerable
        ''' <summary>Each construction once, by reference, in first-seen order.</summary>
        Function GetUniqueConstructions() As List(Of IBuildingConstruction)
    End Interface
End Namespace
