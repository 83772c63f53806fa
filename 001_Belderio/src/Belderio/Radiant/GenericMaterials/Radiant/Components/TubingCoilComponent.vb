Imports System.Collections.ObjectModel
Imports Belderio.Quotation
Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials.Radiant.Components

    ''' <summary>
    ''' A coil (or straight length) of tubing sold as one part: circuits are cut from it.
    ''' </summary>
    <Serializable()>
    Public Class TubingCoilComponent
        Inherits Component

        ''' <summary>Length of tube in the coil.</summary>
        Public Property Length As Measure(Of UnitLength)

        ''' <summary>The tube type.</summary>
        Public Property TubeType As TubeType

        ''' <summary>True for tubing sold by the unit length rather than by the coil.</summary>
        Public Property IsPerUnitLengthComponent As Boolean

        ''' <summary>The longest run of tube one part gives without a splice: its length.</summary>
        Public ReadOnly Property MaxLength As Measure(Of UnitLength)
            Get
                Return Length
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Tubing coils keyed by ID.
    ''' </summary>
    Public Class TubingCoilComponentCollection
        Inherits KeyedCollection(Of String, TubingCoilComponent)

        Protected Overrides Function GetKeyForItem(ByVal item As TubingCoilComponent) As String
            Return item.ID
        End Function

        ''' <summary>The coils of the tube type.</summary>
        Public Function QueryByTubeType(ByVal tubeTypeID As String) As TubingCoilComponentCollection
            Dim result As New TubingCoilComponentCollection
            For Each c As TubingCoilComponent In Me
                If c.TubeType IsNot Nothing AndAlso c.TubeType.ID = tubeTypeID Then result.Add(c)
            Next
            Return result
        End Function

        ''' <summary>A copy ordered by coil length.</summary>
        Public Function SortByLength(ByVal order As SortOrder) As TubingCoilComponentCollection
            Dim sorted = Me.OrderBy(Function(c) c.Length.RawValue).ToList()
            If order = SortOrder.Descending Then sorted.Reverse()
            Dim result As New TubingCoilComponentCollection
            For Each c In sorted
                result.Add(c)
            Next
            Return result
        End Function

    End Class

End Namespace
