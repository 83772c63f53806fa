Imports Belderio.CAD.Rendering

Namespace Belderio.CAD.Document.DrawingEntities

    ''' <summary>
    ''' A view of the entities while a drawing is turned into its 2D render list: it is called before
    ''' and after the drawing and each entity, says which entities are shown and writes the entities'
    ''' label text. The base shows every entity and labels each with its name.
    ''' </summary>
    Public MustInherit Class EntityViewBase

        ''' <summary>Makes a view.</summary>
        Protected Sub New()
        End Sub

#Region "Drawing"
        ''' <summary>Called before the drawing's entities go into the render list.</summary>
        Public Overridable Sub BeforeRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D, ByVal context As EntityRenderingContext)
        End Sub

        ''' <summary>Called after the drawing's entities went into the render list.</summary>
        Public Overridable Sub AfterRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D, ByVal context As EntityRenderingContext)
        End Sub
#End Region

#Region "Entities"
        ''' <summary>Called before the entity's output goes into the render list.</summary>
        Public Overridable Sub BeforeRenderEntity(ByVal entity As CADEntity, ByVal renderList As EntityList2D, ByVal context As EntityRenderingContext)
        End Sub

        ''' <summary>Called after the entity's output went into the render list.</summary>
        Public Overridable Sub AfterRenderEntity(ByVal entity As CADEntity, ByVal renderList As EntityList2D, ByVal context As EntityRenderingContext)
        End Sub

        ''' <summary>Whether the entity is drawn; the base draws every entity.</summary>
        Public Overridable Function IsEntityVisible(ByVal entity As CADEntity, ByVal context As EntityRenderingContext) As Boolean
            Return entity IsNot Nothing
        End Function

        ''' <summary>Sets the entity's label text; the base writes the entity's name.</summary>
        Public Overridable Sub SetEntityLabelText(ByVal entity As CADEntity, ByVal context As EntityRenderingContext)
            If entity Is Nothing OrElse entity.Label Is Nothing Then Return
            entity.Label.Text = entity.Name
        End Sub
#End Region

    End Class

End Namespace
