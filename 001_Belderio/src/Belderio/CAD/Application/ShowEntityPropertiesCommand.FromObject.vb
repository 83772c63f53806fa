Namespace Belderio.CAD.Application

    ''' <summary>The properties of an entity the editors' menus know only by an interface (a radiant area: a room or a snow melt area).</summary>
    Partial Public Class ShowEntityPropertiesCommand

        ''' <summary>Shows the properties of entity, which must be a drawing entity.</summary>
        Public Sub New(ByVal entity As Object, Optional ByVal text As String = "Properties...")
            Me.New(DirectCast(entity, Document.DrawingEntities.CADEntity), text)
        End Sub

    End Class

End Namespace
