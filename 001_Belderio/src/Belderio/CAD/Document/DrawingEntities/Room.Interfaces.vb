Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>An entity on a drawing of a document.</summary>
    Public Interface IDrawingEntity
        ''' <summary>The document that holds it.</summary>
        ReadOnly Property Document As CADDocument
        ''' <summary>The drawing that holds it.</summary>
        ReadOnly Property ParentDrawing As CADDrawing
    End Interface

    Partial Public Class CADEntity
        Implements IDrawingEntity

        Private ReadOnly Property IDrawingEntity_Document As CADDocument Implements IDrawingEntity.Document
            Get
                Return Document
            End Get
        End Property

        Private ReadOnly Property IDrawingEntity_ParentDrawing As CADDrawing Implements IDrawingEntity.ParentDrawing
            Get
                Return ParentDrawing
            End Get
        End Property
    End Class

    ' The room's panel as the circuit editors read it.
    Partial Public Class Room
        Implements IRadiantPanel

        ' The exposed ceiling area the user gave in place of the one worked out, or Nothing.
        Private m_GrossExposedCeilingAreaOverride As Units.Measure(Of Units.UnitArea)


        Private ReadOnly Property IRadiantPanel_TubingAreas As RadiantTubingAreaCollection Implements IRadiantPanel.TubingAreas
            Get
                Return FloorRadiantPanel.TubingAreas
            End Get
        End Property

        Private ReadOnly Property IRadiantPanel_CircuitSegments As CircuitSegmentCollection Implements IRadiantPanel.CircuitSegments
            Get
                Return FloorRadiantPanel.CircuitSegments
            End Get
        End Property
    End Class

End Namespace
