Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' A way of showing the drawing: it adds to or clears what the drawing and each entity put
    ''' in the render list, hides entities, and paints before and after the list is drawn.
    ''' </summary>
    Public Interface IRenderView
        ''' <summary>The name the view is listed under.</summary>
        ReadOnly Property Name() As String
        ''' <summary>Called with the drawing's render list before any entity is rendered.</summary>
        Sub BeforeRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D)
        ''' <summary>Called with the drawing's render list after every entity is rendered.</summary>
        Sub AfterRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D)
        ''' <summary>Called with the entity's own render list before the entity renders into it.</summary>
        Sub BeforeRenderEntity(ByVal entity As CADEntity, ByVal renderlist As EntityList2D)
        ''' <summary>Called with the entity's own render list after the entity rendered into it.</summary>
        Sub AfterRenderEntity(ByVal entity As CADEntity, ByVal renderlist As EntityList2D)
        ''' <summary>Paints before the render list is drawn.</summary>
        Sub BeforePaint(ByVal renderer As ViewRenderer)
        ''' <summary>Paints after the render list is drawn.</summary>
        Sub AfterPaint(ByVal renderer As ViewRenderer)
        ''' <summary>Whether the entity is drawn in this view (a Boolean).</summary>
        Function IsEntityVisible(ByVal entity As CADEntity) As Object
    End Interface

    ''' <summary>The render views active in a drawing view, in the order they apply.</summary>
    Public Class RenderViewCollection
        Inherits System.Collections.ObjectModel.Collection(Of IRenderView)

        ''' <summary>A new collection holding the same views.</summary>
        Public Function Clone() As Object
            Dim c As New RenderViewCollection
            For Each v As IRenderView In Me
                c.Add(v)
            Next
            Return c
        End Function
    End Class

End Namespace
