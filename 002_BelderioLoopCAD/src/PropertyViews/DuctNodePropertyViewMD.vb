' Shows a duct network node in a property grid and lets the user change its fitting through a
' modal dialog. The FittingID property carries an Editor attribute naming DuctNodeEditor. The grid
' therefore calls that editor's EditValue with the current ID and passes whatever it returns to
' the property setter, which opens the node for write before assigning. The remaining properties
' are read-only summaries of the node's degree, incoming and outgoing path counts, and system.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application
Imports Belderio.Duct
Imports System.ComponentModel

Namespace PropertyViews
Public Class DuctNodePropertyViewMD
    Inherits PropertyViewEntityBase


    Private ductNetworkNodeEntity As DuctNetworkNodeEntity

    Public Sub New(node As DuctNetworkNodeEntity)
        ductNetworkNodeEntity = node
    End Sub

    Public Sub New()


    End Sub

    Public Overrides Sub OnInit(entity As CADEntity)
        MyBase.OnInit(entity)
        ductNetworkNodeEntity = entity
    End Sub

    Public Overrides Function UndoText() As String
        Return "Edit Duct Node Settings"
    End Function

    <Editor(GetType(DuctNodeEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <DisplayName("Fitting ID")>
    Public Property FittingID As String
        Get
            Return ductNetworkNodeEntity.FittingID
        End Get
        Set(value As String)
            ductNetworkNodeEntity.OpenForWrite()
            ductNetworkNodeEntity.FittingID = value
        End Set
    End Property

    Public ReadOnly Property Degree As String
        Get
            Return ductNetworkNodeEntity.Degree
        End Get
    End Property

    <DisplayName("Incoming Paths")>
    Public ReadOnly Property IncomingPaths As String
        Get
            ' The count is converted to text on return, so two incoming paths show as "2".
            Return ductNetworkNodeEntity.IncommingPaths.Count
        End Get
    End Property

    <DisplayName("Outgoing Paths")>
    Public ReadOnly Property OutgoingPaths As String
        Get
            Return ductNetworkNodeEntity.OutgoingPaths.Count
        End Get
    End Property

    Public ReadOnly Property System As String
        Get
            Return Belderio.EnumHelper.EnumHelper.GetDescription(ductNetworkNodeEntity.System)
        End Get
    End Property

End Class

Public Class DuctNodeEditor
    Inherits System.Drawing.Design.UITypeEditor

    Public Sub New()


    End Sub

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        ' Modal style makes the grid show an ellipsis button that calls EditValue.
        Return System.Drawing.Design.UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object

        ' check for dialog editing style
        Dim edSvc As System.Windows.Forms.Design.IWindowsFormsEditorService = DirectCast(provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)),
                     System.Windows.Forms.Design.IWindowsFormsEditorService)
        Dim currentFittingNumber As String = CStr(value)
        ' Without the editor service no dialog opens, and the value is returned unchanged.
        If Not edSvc Is Nothing Then
            ' display the custom form and get the returned data
            Using dlg = New Belderio.Duct.UI.ManualD.Fittings.DuctFittingSelectionDialog()
            ' A blank ID opens the dialog with no preselection; otherwise the current fitting is
            ' passed to Initialize.
            If Not String.IsNullOrWhiteSpace(currentFittingNumber) Then
                dlg.Initialize(currentFittingNumber)
            End If

            ' Only OK replaces the value; cancelling falls through to return the original ID. The
            ' Using block disposes the dialog on either path.
            If dlg.ShowDialog() = DialogResult.OK Then
                Return dlg.SelectedDuctFitting.FittingNumber
            End If
            End Using

        End If

        Return value
    End Function

End Class
End Namespace
