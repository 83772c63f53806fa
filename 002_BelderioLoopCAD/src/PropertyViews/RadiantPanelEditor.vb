Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant

Namespace PropertyViews

    ''' <summary>
    ''' Modal grid editor for a room's panel type: the button opens the panel construction dialog
    ''' with the structures for the room's level, and the structure picked becomes the value.
    ''' </summary>
    Public Class RadiantPanelEditor
        Inherits System.Drawing.Design.UITypeEditor

        Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
            Return System.Drawing.Design.UITypeEditorEditStyle.Modal
        End Function

        ''' <summary>Any result but OK, or a grid without a room, gives back the value unchanged.</summary>
        Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
            Dim view = If(context Is Nothing, Nothing, TryCast(context.Instance, PropertyViewEntityBase))
            Dim room = If(view Is Nothing, Nothing, TryCast(view.Entity, Room))
            If room Is Nothing OrElse room.Floorplan Is Nothing Then Return value

            Dim controller As New PanelConstructionDialogController
            controller.CurrentSpacing = room.FloorRadiantPanel.RadiantPanel.DefaultSpacing
            If controller.ShowDialog(Nothing, room.Document, TryCast(value, RadiantPanelStructure), room.Floorplan.StructureType,
                                     PanelConstructionDialog.PanelDialogCoolingMode.Standard) = DialogResult.OK AndAlso controller.SelectedPanelStructure IsNot Nothing Then
                Return controller.SelectedPanelStructure
            End If
            Return value
        End Function

    End Class

End Namespace
