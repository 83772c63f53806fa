Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application.Snap

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A shape that can be drawn straight onto a view while the mouse moves.
    ''' </summary>
    Public Interface IDragObject
        ''' <summary>Draws the shape.</summary>
        Sub Draw(ByVal renderer As ViewRenderer)
    End Interface

    Partial Public MustInherit Class DragObjectBase
        Implements IDragObject

        ''' <summary>Draws the shape (the same as Render).</summary>
        Public Sub Draw(ByVal renderer As ViewRenderer) Implements IDragObject.Draw
            Render(renderer)
        End Sub
    End Class

    ''' <summary>
    ''' The marker of the point the pointer snapped to: a small square around it. Nothing is
    ''' drawn when there is no snap.
    ''' </summary>
    Public Class DragSnapPoint
        Inherits DragObjectBase

#Region "Fields"
        Private m_Point As PointG
#End Region

        ''' <summary>Marks the snapped location of snap (or nothing when snap is Nothing or did not snap).</summary>
        Public Sub New(ByVal snap As SnapResult)
            If snap IsNot Nothing AndAlso snap.IsSnapped AndAlso snap.SnappedLocation IsNot Nothing Then m_Point = snap.SnappedLocation.Clone()
        End Sub

        ''' <summary>Half the side of the marker, in drawing units.</summary>
        Public Property Size As Double = 3.0

        ''' <summary>The marked point, or Nothing.</summary>
        Public ReadOnly Property Point As PointG
            Get
                Return m_Point
            End Get
        End Property

        Public Overrides Sub Render(ByVal renderer As ViewRenderer)
            If m_Point Is Nothing Then Exit Sub
            renderer.SetPen(Color.DarkOrange, 1)
            Dim corners As New PointCollection
            corners.Add(New PointG(m_Point.X - Size, m_Point.Y - Size))
            corners.Add(New PointG(m_Point.X + Size, m_Point.Y - Size))
            corners.Add(New PointG(m_Point.X + Size, m_Point.Y + Size))
            corners.Add(New PointG(m_Point.X - Size, m_Point.Y + Size))
            corners.Add(New PointG(m_Point.X - Size, m_Point.Y - Size))
            renderer.DrawPolyline(New Polyline(corners))
        End Sub

        Public Overrides Sub Translate(ByVal dx As Double, ByVal dy As Double)
            If m_Point IsNot Nothing Then m_Point.Translate(dx, dy)
        End Sub
    End Class

    Partial Public Class DragObjectsCollection
        Implements IDragObject

#Region "Fields"
        Private m_LastDrawPoint As Point
#End Region

        ''' <summary>
        ''' The screen point the shapes were last drawn up to (the end of the rubber band); two
        ''' sets with the same shapes ending at the same point look the same.
        ''' </summary>
        Public Property LastDrawPoint As Point
            Get
                Return m_LastDrawPoint
            End Get
            Set(value As Point)
                m_LastDrawPoint = value
            End Set
        End Property

        ''' <summary>Adds a shape; a shape set is added as its shapes.</summary>
        Public Overloads Sub Add(ByVal item As IDragObject)
            If item Is Nothing Then Exit Sub
            If TypeOf item Is DragObjectsCollection Then
                AddRange(DirectCast(item, DragObjectsCollection))
            Else
                MyBase.Add(DirectCast(item, DragObjectBase))
            End If
        End Sub

        ''' <summary>Draws every shape straight onto the view.</summary>
        Public Sub Draw(ByVal renderer As ViewRenderer) Implements IDragObject.Draw
            Render(renderer)
        End Sub

        ''' <summary>
        ''' Takes the shapes off the view: they are drawn again in the renderer's XOR mode, which
        ''' undoes a drawing made with Draw, and the mode is put back to normal.
        ''' </summary>
        Public Sub EraseObjects(ByVal renderer As ViewRenderer)
            renderer.SetLogicalDrawMode(RendererLogicalDrawMode.Xor)
            Try
                Render(renderer)
            Finally
                renderer.SetLogicalDrawMode(RendererLogicalDrawMode.Normal)
            End Try
        End Sub

        ''' <summary>
        ''' True when other holds as many shapes, of the same kinds in the same order, drawn up to
        ''' the same screen point.
        ''' </summary>
        Public Function SameAs(ByVal other As DragObjectsCollection) As Boolean
            If other Is Nothing Then Return False
            If other.Count <> Count OrElse other.LastDrawPoint <> LastDrawPoint Then Return False
            For i = 0 To Count - 1
                If Me(i).GetType() IsNot other(i).GetType() Then Return False
            Next
            Return True
        End Function

    End Class

    Partial Public MustInherit Class DrawPolyline
        ''' <summary>The shapes drawn straight onto the view at the last mouse move, or Nothing.</summary>
        Protected m_OldDragEntities As DragObjectsCollection
    End Class

End Namespace
