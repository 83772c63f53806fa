Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document.GenericHeatlossSurfaces

    Partial Public Class GenericWindow

        ''' <summary>The direction the window faces: its wall's exposure.</summary>
        Public ReadOnly Property Exposure As Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure
            Get
                If m_Parent Is Nothing Then Return Global.Belderio.HeatLoss.ManualJ.Fenestration.Exposure.N
                Return m_Parent.Exposure
            End Get
        End Property

    End Class

    Partial Public Class GenericWall

        ''' <summary>The typed-in surfaces of the wall's room, which the wall is one of (their Parent is the room); Nothing without a room.</summary>
        Public ReadOnly Property Parent As HeatlossSurfaces.AdditionalHeatlossSurfaces
            Get
                If m_Room Is Nothing Then Return Nothing
                Dim surfaces = m_Room.AdditionalHeatlossSurfaces
                If surfaces IsNot Nothing Then surfaces.Parent = m_Room
                Return surfaces
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document.HeatlossSurfaces

    Partial Public Class AdditionalHeatlossSurfaces

        Private m_Parent As Room

        ''' <summary>The room the surfaces were typed in for (known once one of its walls was asked).</summary>
        Public Property Parent As Room
            Get
                Return m_Parent
            End Get
            Friend Set(value As Room)
                m_Parent = value
            End Set
        End Property

    End Class

End Namespace
