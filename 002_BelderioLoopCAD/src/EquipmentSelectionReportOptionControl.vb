' Provides the options panel for the equipment report. An edit button, or a direct call to
' ShowDialog, opens the equipment field dialog. Confirming that dialog with OK raises
' ReportOptionsChanged so listeners can react to the new equipment selection. SetReport links the
' panel to its report item.
Imports Belderio.CAD.Application

Public Class EquipmentSelectionReportOptionControl
    Implements IReportOptionControl

    Public Event ReportOptionsChanged() Implements IReportOptionControl.ReportOptionsChanged

    Private report As EquipmentSelectionReportItem

    Friend Sub SetReport(ByVal InReport As EquipmentSelectionReportItem)
        report = InReport
    End Sub
    Public Sub ReportOptionsEnabled(ByVal val As Boolean) Implements IReportOptionControl.ReportOptionsEnabled
        ' The host enables or disables the equipment edit button through this call.
        btnEditEquipment.Enabled = val
    End Sub

    Public Sub ShowDialog()
        ' The Using block disposes the dialog once it closes. Cancel or any result other than OK
        ' raises no event.
        Using EquipmentSelectionReportFieldDialog As New Belderio.CAD.Application.EquipmentSelectionReportFieldDialog

            If EquipmentSelectionReportFieldDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                RaiseEvent ReportOptionsChanged()
            End If
        End Using
    End Sub

    Private Sub btnEditEquipment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditEquipment.Click
        ShowDialog()
    End Sub

    Public Sub SaveSettings(Optional ByVal saveProgramDefault As Boolean = False) Implements IReportOptionControl.SaveSettings

    End Sub

    Public Sub LoadSettings(Optional ByVal loadProgramDefault As Boolean = False) Implements IReportOptionControl.LoadSettings

    End Sub

End Class
