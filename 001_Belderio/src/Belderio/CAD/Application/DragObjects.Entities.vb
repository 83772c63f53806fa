Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering

Namespace Belderio.CAD.Application

    ''' <summary>A grip that is offered only when its entity is edited on its own (not within a selection of several).</summary>
    Public Class GripPointSingleOnly
        Inherits GripPoint

        Public Sub New(ByVal point As PointG, ByVal id As String, Optional ByVal ownerObject As Object = Nothing)
            MyBase.New(point, id, ownerObject)
        End Sub

    End Class

    ''' <summary>An entity's whole 2D drawing (a render list) drawn while dragging.</summary>
    Public Class DragEntityList
        Inherits DragObjectBase

        Private m_List As EntityList2D

        Public Sub New(ByVal list As EntityList2D)
            m_List = If(list, New EntityList2D)
        End Sub

        ''' <summary>The shapes drawn.</summary>
        Public ReadOnly Property List As EntityList2D
            Get
                Return m_List
            End Get
        End Property

        Public Overrides Sub Render(ByVal renderer As ViewRenderer)
            m_List.Render2D(New EntityRenderer(renderer))
        End Sub

        Public Overrides Sub Translate(ByVal dx As Double, ByVal dy As Double)
            m_List = m_List.Transform(1, 0, New PointF(CSng(dx), CSng(dy)))
        End Sub
    End Class

    Partial Public Class DragObjectsCollection

        ''' <summary>True when the shapes are drawn over the drawing as it is, rather than with it.</summary>
        Public Property UseOverlay As Boolean

        ''' <summary>Adds an entity's whole 2D drawing.</summary>
        Public Sub AddFullEntities(ByVal list As EntityList2D)
            If list Is Nothing Then Exit Sub
            Add(New DragEntityList(list))
        End Sub

    End Class

End Namespace
