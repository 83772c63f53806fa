Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' Filling a list of radiant areas from rooms and snow melt areas, and taking its snow melt areas.
    Partial Public Class RadiantAreaCollection

        ''' <summary>Adds each radiant area (room, snow melt area ...) of the list.</summary>
        Public Sub AddRange(ByVal areas As IEnumerable)
            If areas Is Nothing Then Return
            For Each a As IRadiantArea In areas
                Add(a)
            Next
        End Sub

        ''' <summary>The snow melt areas of the list.</summary>
        Public ReadOnly Property SnowMelts As SnowMeltAreaCollection
            Get
                Return New SnowMeltAreaCollection(Me.OfType(Of SnowMeltArea)())
            End Get
        End Property

        ''' <summary>A list of radiant areas holding the rooms.</summary>
        Public Shared Widening Operator CType(ByVal rooms As RoomCollection) As RadiantAreaCollection
            If rooms Is Nothing Then Return Nothing
            Dim result As New RadiantAreaCollection
            result.AddRange(rooms)
            Return result
        End Operator

    End Class

    ' The floor area the pieces of circuits heat, as worked out for each piece.
    Partial Public Class CircuitSegmentCollection

        ''' <summary>The sum of the pieces' worked-out heated areas (world units).</summary>
        Public ReadOnly Property TotalCalculatedArea As Double
            Get
                Return Me.Sum(Function(s) s.Area)
            End Get
        End Property

    End Class

    ' How the back loss of a quick design area's panel is set.
    Partial Public Class QuickDesignAreaBase

        Private m_BacklossMode As BackLossMode = BackLossMode.Auto

        ''' <summary>How the back loss of the area's panel is set.</summary>
        Public Property BacklossMode As BackLossMode
            Get
                Return m_BacklossMode
            End Get
            Set(value As BackLossMode)
                m_BacklossMode = value
            End Set
        End Property

    End Class

End Namespace
