' Wraps an IRenderView so it can be used wherever an EntityViewBase is expected. Each render hook
' forwards to the wrapped view and drops the rendering context. Visibility comes from the wrapped
' view's Object result, converted to Boolean.
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document

Public Class EntityViewAdapter
    Inherits EntityViewBase

    Private irenderView As CAD.Application.IRenderView

    Public Sub New(renderView As CAD.Application.IRenderView)
        MyBase.New()
        ' Every forwarded call below goes through this wrapped view.
        irenderView = renderView
    End Sub

    Public Overrides Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D, context As EntityRenderingContext)
        irenderView.AfterRenderDrawing(drawing, renderlist)
    End Sub

    Public Overrides Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D, context As EntityRenderingContext)
        irenderView.BeforeRenderDrawing(drawing, renderlist)
    End Sub

    Public Overrides Sub AfterRenderEntity(entity As CADEntity, renderList As EntityList2D, context As EntityRenderingContext)
        irenderView.AfterRenderEntity(entity, renderList)
    End Sub

    Public Overrides Sub BeforeRenderEntity(entity As CADEntity, renderList As EntityList2D, context As EntityRenderingContext)
        irenderView.BeforeRenderEntity(entity, renderList)
    End Sub

    ''' <summary>
    ''' Does not call the base class, so no label text is set through this adapter.
    ''' </summary>
    Public Overrides Sub SetEntityLabelText(entity As CADEntity, context As EntityRenderingContext)
    End Sub

    Public Overrides Function IsEntityVisible(entity As CADEntity, context As EntityRenderingContext) As Boolean
        Return irenderView.IsEntityVisible(entity)
    End Function
End Class
