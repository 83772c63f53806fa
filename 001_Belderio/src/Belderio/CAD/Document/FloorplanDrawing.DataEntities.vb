Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ' The part of a floorplan that reaches its data entities: the quick design and snow melt areas
    ' it holds without drawing them.
    Partial Public Class FloorplanDrawing

        ''' <summary>The floorplan's quick design and snow melt areas, kept among its entities.</summary>
        Public ReadOnly Property DataEntities As FloorplanDataEntityCollection
            Get
                Return New FloorplanDataEntityCollection(Me)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The areas a floorplan holds without drawing them (quick design areas, quick snow melt areas).
    ''' They live among the floorplan's entities, so adding one that is there already changes nothing.
    ''' </summary>
    Public Class FloorplanDataEntityCollection

        Private ReadOnly m_Floorplan As FloorplanDrawing

        ''' <summary>The data entities of floorplan.</summary>
        Public Sub New(ByVal floorplan As FloorplanDrawing)
            m_Floorplan = floorplan
        End Sub

        ''' <summary>Puts area on the floorplan unless it is there already.</summary>
        Public Sub Add(ByVal area As QuickDesignAreaBase)
            If Not m_Floorplan.Entities.Contains(area) Then m_Floorplan.Entities.Add(area)
        End Sub

        ''' <summary>Takes area off the floorplan; False when it was not there.</summary>
        Public Function Remove(ByVal area As QuickDesignAreaBase) As Boolean
            Return m_Floorplan.Entities.Remove(area)
        End Function

        ''' <summary>True when area is on the floorplan.</summary>
        Public Function Contains(ByVal area As QuickDesignAreaBase) As Boolean
            Return m_Floorplan.Entities.Contains(area)
        End Function

    End Class

End Namespace
