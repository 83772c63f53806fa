Namespace Belderio.CAD.Document

    ' The kind of level is one of a floorplan's settings (FloorplanDrawing.StructureType reads and
    ' writes it here), so converting a project can set it with the other settings.
    Partial Public Class FloorplanSettings

        Private m_StructureType As HeatLoss.FloorplanStructureType = HeatLoss.FloorplanStructureType.AboveGrade

        ''' <summary>The kind of level (basement, slab on grade, above grade, snow melt ...).</summary>
        Public Property StructureType As HeatLoss.FloorplanStructureType
            Get
                Return m_StructureType
            End Get
            Set(value As HeatLoss.FloorplanStructureType)
                m_StructureType = value
            End Set
        End Property

    End Class

End Namespace
