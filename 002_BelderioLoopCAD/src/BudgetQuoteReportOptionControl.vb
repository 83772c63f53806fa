' Provides the option panel for the budget quotation report. Its button edits the current
' document's quote settings in a dialog and raises ReportOptionsChanged when the user accepts, so
' the host can react.
Imports Belderio.CAD.Application

Public Class BudgetQuoteReportOptionControl
    Implements IReportOptionControl

    Dim quotationReportItem As BudgetQuotationReportItem

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Friend Sub SetBudgetQuotationReportItem(bqri As BudgetQuotationReportItem)

        quotationReportItem = bqri

    End Sub

    ''' <summary>
    ''' Declared Private but still raised to callers through the interface; only the button handler
    ''' below raises it.
    ''' </summary>
    Private Event ReportOptionsChanged As IReportOptionControl.ReportOptionsChangedEventHandler Implements IReportOptionControl.ReportOptionsChanged

    Private Sub EditQuoteSettingBtn_Click(sender As Object, e As EventArgs) Handles EditQuoteSettingBtn.Click
        Dim dlg As New ProjQuoteSettingDialog(App.AW.CurrentDocument.Quotation.QuoteSettings)
        Dim res As DialogResult = dlg.ShowDialog
        ' The result is captured before Dispose, so the dialog is released before any event is
        ' raised.
        dlg.Dispose()

        ' A cancelled dialog leaves the options unchanged, so no change event fires.
        If res = DialogResult.OK Then
            RaiseEvent ReportOptionsChanged()
        End If
    End Sub

    Public Sub ReportOptionsEnabled(val As Boolean) Implements IReportOptionControl.ReportOptionsEnabled
        EditQuoteSettingBtn.Enabled = val
    End Sub

    Public Sub SaveSettings(Optional saveProgramDefault As Boolean = False) Implements IReportOptionControl.SaveSettings

    End Sub

    Public Sub LoadSettings(Optional loadProgramDefault As Boolean = False) Implements IReportOptionControl.LoadSettings

    End Sub
End Class
