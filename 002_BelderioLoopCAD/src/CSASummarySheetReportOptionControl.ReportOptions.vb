' Provides a report-options panel whose only control is a button that edits the current document's
' customer through a project info dialog and signals the change; saving and loading settings do
' nothing.
Imports Belderio.CAD.Application

Public Class CSASummarySheetReportOptionControl
    Implements IReportOptionControl
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Private Event ReportOptionsChanged() Implements IReportOptionControl.ReportOptionsChanged

    Private Sub btnEditReportInfo_Click(sender As Object, e As EventArgs) Handles EditReportSettingBtn.Click
        Using dlg As New ProjectInfoDialog
            ' The header is passed to the dialog, but only the customer is written back.
            dlg.Header = App.AW.CurrentDocument.Header
            dlg.Customer = App.AW.CurrentDocument.Quotation.Customer

            ' Cancelling leaves the customer unchanged and raises no event.
            If dlg.ShowDialog = DialogResult.OK Then
                App.AW.CurrentDocument.Quotation.Customer = dlg.Customer
                RaiseEvent ReportOptionsChanged()
            End If
        End Using
    End Sub

    Public Sub ReportOptionsEnabled(val As Boolean) Implements IReportOptionControl.ReportOptionsEnabled

        ' Enabling or disabling this panel affects only the edit button.
        EditReportSettingBtn.Enabled = val
    End Sub

    Public Sub SaveSettings(Optional saveProgramDefault As Boolean = False) Implements IReportOptionControl.SaveSettings
        'nothing
    End Sub

    Public Sub LoadSettings(Optional loadProgramDefault As Boolean = False) Implements IReportOptionControl.LoadSettings
        'nothing
    End Sub
End Class
