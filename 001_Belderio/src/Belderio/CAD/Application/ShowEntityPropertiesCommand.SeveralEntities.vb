Imports Belderio.CAD.Document

Namespace Belderio.CAD.Application

    ' The properties of several selected entities at once (a tool palette's properties button).
    Partial Public Class ShowEntityPropertiesCommand

        Private ReadOnly m_Entities As EntityCollection

        ''' <summary>Shows the properties of the entities: of the one as usual, of several in one generic dialog.</summary>
        Public Sub New(ByVal entities As EntityCollection, Optional ByVal text As String = "Properties...")
            m_Entities = entities
            m_Entity = If(entities Is Nothing OrElse entities.Count = 0, Nothing, entities(0))
            m_Text = text
        End Sub

        ' The generic properties dialog of all the entities.
        Private Sub ShowAllProperties()
            Using dialog As New EntityPropertiesDialog
                dialog.ShowDialog(m_Entities)
            End Using
        End Sub

    End Class

End Namespace
