''' <summary>
''' Supplies a report entry under the "Radiant Heating" category that builds a budget-estimate
''' QuoteReport from the current document's selected quotation products, using the quote mode given
''' at construction. The enabled check passes only when the current document has at least one
''' selected product. Before building the report, a dirty quotation triggers a prompt that can
''' switch to the materials view and return Nothing instead. The options control is handed this item
''' so it can refer back to it.
''' </summary>
Public Class BudgetQuotationReportItem
    Implements Belderio.CAD.Application.IReport

#Region "Fields"
    ''' <summary>
    ''' The quote mode is set once in the constructor and passed unchanged into every QuoteReport
    ''' built by _CreateReport.
    ''' </summary>
    Private _quoteMode As Quotation.QuoteItem.QuoteMode
#End Region

    Public Sub New(ByVal quoteMode As Quotation.QuoteItem.QuoteMode)
        _quoteMode = quoteMode
    End Sub

    Private ReadOnly Property _Category() As String Implements Belderio.CAD.Application.IReport.Category
        Get
            Return "Radiant Heating"
        End Get
    End Property

    Private ReadOnly Property _CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements Belderio.CAD.Application.IReport.CreateReport
        Get
            If Not CAD.Application.App.ApplicationWorkspace.CurrentDocument Is Nothing Then
                If Not CAD.Application.App.AW.CurrentDocument.Quotation Is Nothing Then
                    ' The prompt appears only when the quotation is dirty and a main form exists
                    ' to navigate with; without a main form, a dirty quotation is reported as is.
                    If (CAD.Application.App.AW.CurrentDocument.Quotation.IsDirty And Not CAD.Application.App.AW.MainForm Is Nothing) Then

                        If MsgBox("The current materials list has not been updated to reflect the latest design changes. " _
                                  & "It is recommended that you return to the Materials List step and update the materials." & ControlChars.CrLf & ControlChars.CrLf & _
                                  "Do you want to return the Materials step now?  (Click No to view the report as is.)", MsgBoxStyle.YesNo, "Quotation Report") = MsgBoxResult.Yes Then

                            ' Answering Yes switches to the materials view and returns Nothing, so
                            ' no report is built from outdated materials; No falls through to
                            ' build the report.
                            CAD.Application.App.AW.MainForm.ShowViewByName("MATERIALS")
                            Return Nothing
                        End If

                    End If

                    Dim quote As Quotation.QuoteItemCollection = CAD.Application.App.ApplicationWorkspace.CurrentDocument.Quotation.SelectedProducts
                    Dim report As QuoteReport = New QuoteReport(CAD.Application.App.AW.CurrentDocument, quote, _quoteMode)
                    report.IsQuickBudgetEstimate = True
                    report.AdditionalFooter = My.Resources.QuoteBelderioDisclaimer
                    ' With the default footer text cleared, the footer content comes from
                    ' AdditionalFooter and Disclaimer, which are set around it.
                    report.PageFooterLabel.Text = "" 'get rid of default footer
                    report.Disclaimer = LoopCADAddOnBase.Instance.ReportDisclaimer
                    ' Only standard layout documents may show the report in trial mode; every
                    ' other document type gets False.
                    report.ShowWhenInTrialMode = CAD.Application.App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.StandardLayout

                    report.ReportTitle = "Budget Estimate"
                    ' The name copies the title, so both read "Budget Estimate".
                    report.Name = report.ReportTitle
                    Return report
                End If
            End If
            ' This is reached when there is no current document or that document has no quotation.
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property _Description() As String Implements Belderio.CAD.Application.IReport.Description
        Get
            Return "Quick Budget Estimate"
        End Get
    End Property

    Private ReadOnly Property _Enabled() As String Implements Belderio.CAD.Application.IReport.Enabled
        Get
            If Not CAD.Application.App.ApplicationWorkspace.CurrentDocument Is Nothing Then 'check to see if the quotation is empty
                If Not CAD.Application.App.AW.CurrentDocument.Quotation.SelectedProducts Is Nothing Then
                    ' A missing or empty selected-products list leaves the report disabled through
                    ' the False below.
                    If CAD.Application.App.AW.CurrentDocument.Quotation.SelectedProducts.Count > 0 Then Return True
                End If
            End If

            Return False
        End Get
    End Property

    Private ReadOnly Property _Name() As String Implements Belderio.CAD.Application.IReport.Name
        Get
            Return "Quick Budget Estimate Report"
        End Get
    End Property

    Private _reportOptionsControl As BudgetQuoteReportOptionControl

    Private ReadOnly Property _OptionsControl() As CAD.Application.IReportOptionControl Implements Belderio.CAD.Application.IReport.OptionsControl
        Get
            ' Each read creates a new control and overwrites the field, so the field only holds
            ' the most recently requested control.
            _reportOptionsControl = New BudgetQuoteReportOptionControl
            _reportOptionsControl.SetBudgetQuotationReportItem(Me)
            Return _reportOptionsControl
        End Get
    End Property

    Private ReadOnly Property _ID() As String Implements Belderio.CAD.Application.IReport.ID
        Get
            Return "ID_BudgetQuotation"
        End Get
    End Property
End Class
