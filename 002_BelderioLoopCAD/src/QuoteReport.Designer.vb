Imports Belderio.CAD.Application
Imports Belderio.Quotation
Imports Belderio.Reports
Imports System.ComponentModel
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class QuoteReport
    Inherits MasterReportPortrait

    'Report overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(QuoteReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.ProductSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeaderLabel = New DataDynamics.ActiveReports.Label()
        Me.SubTotalValLabel = New DataDynamics.ActiveReports.Label()
        Me.SubtotalTitleLabel = New DataDynamics.ActiveReports.Label()
        Me.QuoteHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.PageBreak1 = New DataDynamics.ActiveReports.PageBreak()
        Me.GoodsServiceTitleLabel = New DataDynamics.ActiveReports.Label()
        Me.Line1 = New DataDynamics.ActiveReports.Line()
        Me.QuotationTitleLabel = New DataDynamics.ActiveReports.Label()
        Me.CommentsTitleLabel = New DataDynamics.ActiveReports.Label()
        Me.TotalQuotePriceHeaderLabel = New DataDynamics.ActiveReports.Label()
        Me.TotalPriceValHeaderLabel = New DataDynamics.ActiveReports.Label()
        Me.CommentsLine = New DataDynamics.ActiveReports.Line()
        Me.BudgetQuotePriceLine = New DataDynamics.ActiveReports.Line()
        Me.CommentsDetailsLabel = New DataDynamics.ActiveReports.RichTextBox()
        Me.CustomerDetailsLabel = New DataDynamics.ActiveReports.RichTextBox()
        Me.QuoteSettings = New DataDynamics.ActiveReports.RichTextBox()
        Me.ProjectSummaryLabelTitle = New DataDynamics.ActiveReports.Label()
        Me.ProjectSummaryReport = New DataDynamics.ActiveReports.SubReport()
        Me.ProjectSummaryLine = New DataDynamics.ActiveReports.Line()
        Me.QuoteFooter = New DataDynamics.ActiveReports.GroupFooter()
        Me.Line2 = New DataDynamics.ActiveReports.Line()
        Me.TotalQuotePriceTitleLabel = New DataDynamics.ActiveReports.Label()
        Me.TotalPriceValLabel = New DataDynamics.ActiveReports.Label()
        Me.OptionalGroupRichTextBox = New DataDynamics.ActiveReports.RichTextBox()
        Me.NotesSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupHeaderLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubTotalValLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubtotalTitleLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GoodsServiceTitleLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QuotationTitleLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CommentsTitleLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalQuotePriceHeaderLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalPriceValHeaderLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProjectSummaryLabelTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalQuotePriceTitleLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalPriceValLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ProductSubReport, Me.GroupHeaderLabel, Me.SubTotalValLabel, Me.SubtotalTitleLabel})
        Me.Detail1.Height = 0.7083333!
        Me.Detail1.Name = "Detail1"
        '
        'ProductSubReport
        '
        Me.ProductSubReport.CloseBorder = False
        Me.ProductSubReport.Height = 0.0625!
        Me.ProductSubReport.Left = 0!
        Me.ProductSubReport.Name = "ProductSubReport"
        Me.ProductSubReport.Report = Nothing
        Me.ProductSubReport.ReportName = "SubReport1"
        Me.ProductSubReport.Top = 0.375!
        Me.ProductSubReport.Width = 7.4375!
        '
        'GroupHeaderLabel
        '
        Me.GroupHeaderLabel.Height = 0.1875!
        Me.GroupHeaderLabel.HyperLink = Nothing
        Me.GroupHeaderLabel.Left = 0!
        Me.GroupHeaderLabel.MultiLine = False
        Me.GroupHeaderLabel.Name = "GroupHeaderLabel"
        Me.GroupHeaderLabel.Style = "background-color: LightGrey; font-size: 11.25pt; font-weight: bold; white-space: " &
    "nowrap; ddo-char-set: 0"
        Me.GroupHeaderLabel.Text = "GroupHeaderLabel"
        Me.GroupHeaderLabel.Top = 0.125!
        Me.GroupHeaderLabel.Width = 7.4375!
        '
        'SubTotalValLabel
        '
        Me.SubTotalValLabel.Height = 0.1875!
        Me.SubTotalValLabel.HyperLink = Nothing
        Me.SubTotalValLabel.Left = 6.5!
        Me.SubTotalValLabel.MultiLine = False
        Me.SubTotalValLabel.Name = "SubTotalValLabel"
        Me.SubTotalValLabel.Style = "font-size: 9.75pt; font-weight: bold; text-align: right; white-space: nowrap; dd" &
    "o-char-set: 0"
        Me.SubTotalValLabel.Text = "SubTotalVal"
        Me.SubTotalValLabel.Top = 0.5!
        Me.SubTotalValLabel.Width = 0.9375!
        '
        'SubtotalTitleLabel
        '
        Me.SubtotalTitleLabel.Height = 0.1875!
        Me.SubtotalTitleLabel.HyperLink = Nothing
        Me.SubtotalTitleLabel.Left = 5.8125!
        Me.SubtotalTitleLabel.MultiLine = False
        Me.SubtotalTitleLabel.Name = "SubtotalTitleLabel"
        Me.SubtotalTitleLabel.Style = "font-size: 9.75pt; font-weight: bold; text-align: left; white-space: nowrap; ddo" &
    "-char-set: 0"
        Me.SubtotalTitleLabel.Text = "Subtotal:"
        Me.SubtotalTitleLabel.Top = 0.5!
        Me.SubtotalTitleLabel.Width = 0.625!
        '
        'QuoteHeader
        '
        Me.QuoteHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.PageBreak1, Me.GoodsServiceTitleLabel, Me.Line1, Me.QuotationTitleLabel, Me.CommentsTitleLabel, Me.TotalQuotePriceHeaderLabel, Me.TotalPriceValHeaderLabel, Me.CommentsLine, Me.BudgetQuotePriceLine, Me.CommentsDetailsLabel, Me.CustomerDetailsLabel, Me.QuoteSettings, Me.ProjectSummaryLabelTitle, Me.ProjectSummaryReport, Me.ProjectSummaryLine})
        Me.QuoteHeader.Height = 3.40625!
        Me.QuoteHeader.Name = "QuoteHeader"
        '
        'PageBreak1
        '
        Me.PageBreak1.Height = 0.0625!
        Me.PageBreak1.Left = 0!
        Me.PageBreak1.Name = "PageBreak1"
        Me.PageBreak1.Size = New System.Drawing.SizeF(7.5!, 0.0625!)
        Me.PageBreak1.Top = 3.0625!
        Me.PageBreak1.Width = 7.5!
        '
        'GoodsServiceTitleLabel
        '
        Me.GoodsServiceTitleLabel.Height = 0.2!
        Me.GoodsServiceTitleLabel.HyperLink = Nothing
        Me.GoodsServiceTitleLabel.Left = 0!
        Me.GoodsServiceTitleLabel.Name = "GoodsServiceTitleLabel"
        Me.GoodsServiceTitleLabel.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.GoodsServiceTitleLabel.Text = "Goods & Services Supplied"
        Me.GoodsServiceTitleLabel.Top = 3.125!
        Me.GoodsServiceTitleLabel.Width = 7.4375!
        '
        'Line1
        '
        Me.Line1.Height = 0!
        Me.Line1.Left = 0!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 3.375!
        Me.Line1.Width = 7.5!
        Me.Line1.X1 = 7.5!
        Me.Line1.X2 = 0!
        Me.Line1.Y1 = 3.375!
        Me.Line1.Y2 = 3.375!
        '
        'QuotationTitleLabel
        '
        Me.QuotationTitleLabel.Height = 0.2!
        Me.QuotationTitleLabel.HyperLink = Nothing
        Me.QuotationTitleLabel.Left = 0!
        Me.QuotationTitleLabel.Name = "QuotationTitleLabel"
        Me.QuotationTitleLabel.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.QuotationTitleLabel.Text = "Budget Quotation For"
        Me.QuotationTitleLabel.Top = 0!
        Me.QuotationTitleLabel.Width = 7.4375!
        '
        'CommentsTitleLabel
        '
        Me.CommentsTitleLabel.Height = 0.2!
        Me.CommentsTitleLabel.HyperLink = Nothing
        Me.CommentsTitleLabel.Left = 0!
        Me.CommentsTitleLabel.Name = "CommentsTitleLabel"
        Me.CommentsTitleLabel.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.CommentsTitleLabel.Text = "Comments"
        Me.CommentsTitleLabel.Top = 1.4375!
        Me.CommentsTitleLabel.Width = 7.4375!
        '
        'TotalQuotePriceHeaderLabel
        '
        Me.TotalQuotePriceHeaderLabel.Height = 0.2!
        Me.TotalQuotePriceHeaderLabel.HyperLink = Nothing
        Me.TotalQuotePriceHeaderLabel.Left = 0!
        Me.TotalQuotePriceHeaderLabel.MultiLine = False
        Me.TotalQuotePriceHeaderLabel.Name = "TotalQuotePriceHeaderLabel"
        Me.TotalQuotePriceHeaderLabel.Style = "font-size: 12pt; font-weight: bold; white-space: nowrap; ddo-char-set: 0"
        Me.TotalQuotePriceHeaderLabel.Text = "Budget Quote Price:"
        Me.TotalQuotePriceHeaderLabel.Top = 2.375!
        Me.TotalQuotePriceHeaderLabel.Width = 1.6875!
        '
        'TotalPriceValHeaderLabel
        '
        Me.TotalPriceValHeaderLabel.Height = 0.2!
        Me.TotalPriceValHeaderLabel.HyperLink = Nothing
        Me.TotalPriceValHeaderLabel.Left = 1.75!
        Me.TotalPriceValHeaderLabel.MultiLine = False
        Me.TotalPriceValHeaderLabel.Name = "TotalPriceValHeaderLabel"
        Me.TotalPriceValHeaderLabel.Style = "font-size: 12pt; font-weight: bold; text-align: left; white-space: nowrap; ddo-c" &
    "har-set: 0"
        Me.TotalPriceValHeaderLabel.Text = "TotalPriceVal"
        Me.TotalPriceValHeaderLabel.Top = 2.375!
        Me.TotalPriceValHeaderLabel.Width = 3.125!
        '
        'CommentsLine
        '
        Me.CommentsLine.Height = 0!
        Me.CommentsLine.Left = 0!
        Me.CommentsLine.LineWeight = 1.0!
        Me.CommentsLine.Name = "CommentsLine"
        Me.CommentsLine.Top = 1.3125!
        Me.CommentsLine.Width = 7.5!
        Me.CommentsLine.X1 = 7.5!
        Me.CommentsLine.X2 = 0!
        Me.CommentsLine.Y1 = 1.3125!
        Me.CommentsLine.Y2 = 1.3125!
        '
        'BudgetQuotePriceLine
        '
        Me.BudgetQuotePriceLine.Height = 0!
        Me.BudgetQuotePriceLine.Left = 0!
        Me.BudgetQuotePriceLine.LineWeight = 1.0!
        Me.BudgetQuotePriceLine.Name = "BudgetQuotePriceLine"
        Me.BudgetQuotePriceLine.Top = 2.25!
        Me.BudgetQuotePriceLine.Width = 7.5!
        Me.BudgetQuotePriceLine.X1 = 7.5!
        Me.BudgetQuotePriceLine.X2 = 0!
        Me.BudgetQuotePriceLine.Y1 = 2.25!
        Me.BudgetQuotePriceLine.Y2 = 2.25!
        '
        'CommentsDetailsLabel
        '
        Me.CommentsDetailsLabel.AutoReplaceFields = True
        Me.CommentsDetailsLabel.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CommentsDetailsLabel.Height = 0.4375!
        Me.CommentsDetailsLabel.Left = 0!
        Me.CommentsDetailsLabel.Name = "CommentsDetailsLabel"
        Me.CommentsDetailsLabel.RTF = resources.GetString("CommentsDetailsLabel.RTF")
        Me.CommentsDetailsLabel.Top = 1.6875!
        Me.CommentsDetailsLabel.Width = 7.4375!
        '
        'CustomerDetailsLabel
        '
        Me.CustomerDetailsLabel.AutoReplaceFields = True
        Me.CustomerDetailsLabel.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.CustomerDetailsLabel.Height = 0.438!
        Me.CustomerDetailsLabel.Left = 0!
        Me.CustomerDetailsLabel.Name = "CustomerDetailsLabel"
        Me.CustomerDetailsLabel.RTF = resources.GetString("CustomerDetailsLabel.RTF")
        Me.CustomerDetailsLabel.Top = 0.25!
        Me.CustomerDetailsLabel.Width = 7.438!
        '
        'QuoteSettings
        '
        Me.QuoteSettings.AutoReplaceFields = True
        Me.QuoteSettings.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.QuoteSettings.Height = 0.3125!
        Me.QuoteSettings.Left = 0!
        Me.QuoteSettings.Name = "QuoteSettings"
        Me.QuoteSettings.RTF = resources.GetString("QuoteSettings.RTF")
        Me.QuoteSettings.Top = 2.625!
        Me.QuoteSettings.Width = 7.4375!
        '
        'ProjectSummaryLabelTitle
        '
        Me.ProjectSummaryLabelTitle.Height = 0.2!
        Me.ProjectSummaryLabelTitle.HyperLink = Nothing
        Me.ProjectSummaryLabelTitle.Left = 0!
        Me.ProjectSummaryLabelTitle.Name = "ProjectSummaryLabelTitle"
        Me.ProjectSummaryLabelTitle.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.ProjectSummaryLabelTitle.Text = "Project Summary"
        Me.ProjectSummaryLabelTitle.Top = 0.9375!
        Me.ProjectSummaryLabelTitle.Width = 7.4375!
        '
        'ProjectSummaryReport
        '
        Me.ProjectSummaryReport.CloseBorder = False
        Me.ProjectSummaryReport.Height = 0.01!
        Me.ProjectSummaryReport.Left = 0!
        Me.ProjectSummaryReport.Name = "ProjectSummaryReport"
        Me.ProjectSummaryReport.Report = Nothing
        Me.ProjectSummaryReport.ReportName = "ProjectSummaryReport"
        Me.ProjectSummaryReport.Top = 1.1875!
        Me.ProjectSummaryReport.Width = 9.938!
        '
        'ProjectSummaryLine
        '
        Me.ProjectSummaryLine.Height = 0!
        Me.ProjectSummaryLine.Left = 0!
        Me.ProjectSummaryLine.LineWeight = 1.0!
        Me.ProjectSummaryLine.Name = "ProjectSummaryLine"
        Me.ProjectSummaryLine.Top = 0.8125!
        Me.ProjectSummaryLine.Width = 7.5!
        Me.ProjectSummaryLine.X1 = 7.5!
        Me.ProjectSummaryLine.X2 = 0!
        Me.ProjectSummaryLine.Y1 = 0.8125!
        Me.ProjectSummaryLine.Y2 = 0.8125!
        '
        'QuoteFooter
        '
        Me.QuoteFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Line2, Me.TotalQuotePriceTitleLabel, Me.TotalPriceValLabel, Me.OptionalGroupRichTextBox, Me.NotesSubReport})
        Me.QuoteFooter.Height = 0.9395833!
        Me.QuoteFooter.Name = "QuoteFooter"
        '
        'Line2
        '
        Me.Line2.Height = 0!
        Me.Line2.Left = 4.768372E-07!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.258!
        Me.Line2.Width = 7.5!
        Me.Line2.X1 = 7.5!
        Me.Line2.X2 = 4.768372E-07!
        Me.Line2.Y1 = 0.258!
        Me.Line2.Y2 = 0.258!
        '
        'TotalQuotePriceTitleLabel
        '
        Me.TotalQuotePriceTitleLabel.Height = 0.2!
        Me.TotalQuotePriceTitleLabel.HyperLink = Nothing
        Me.TotalQuotePriceTitleLabel.Left = 4.768372E-07!
        Me.TotalQuotePriceTitleLabel.MultiLine = False
        Me.TotalQuotePriceTitleLabel.Name = "TotalQuotePriceTitleLabel"
        Me.TotalQuotePriceTitleLabel.Style = "font-size: 12pt; font-weight: bold; white-space: nowrap; ddo-char-set: 0"
        Me.TotalQuotePriceTitleLabel.Text = "Budget Quote Price:"
        Me.TotalQuotePriceTitleLabel.Top = 0.383!
        Me.TotalQuotePriceTitleLabel.Width = 3.1875!
        '
        'TotalPriceValLabel
        '
        Me.TotalPriceValLabel.Height = 0.2!
        Me.TotalPriceValLabel.HyperLink = Nothing
        Me.TotalPriceValLabel.Left = 4.3125!
        Me.TotalPriceValLabel.MultiLine = False
        Me.TotalPriceValLabel.Name = "TotalPriceValLabel"
        Me.TotalPriceValLabel.Style = "font-size: 12pt; font-weight: bold; text-align: right; white-space: nowrap; ddo-" &
    "char-set: 0"
        Me.TotalPriceValLabel.Text = "TotalPriceVal"
        Me.TotalPriceValLabel.Top = 0.383!
        Me.TotalPriceValLabel.Width = 3.1875!
        '
        'OptionalGroupRichTextBox
        '
        Me.OptionalGroupRichTextBox.AutoReplaceFields = True
        Me.OptionalGroupRichTextBox.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.OptionalGroupRichTextBox.Height = 0.094!
        Me.OptionalGroupRichTextBox.Left = 4.768372E-07!
        Me.OptionalGroupRichTextBox.Name = "OptionalGroupRichTextBox"
        Me.OptionalGroupRichTextBox.RTF = resources.GetString("OptionalGroupRichTextBox.RTF")
        Me.OptionalGroupRichTextBox.Top = 0.07050002!
        Me.OptionalGroupRichTextBox.Width = 7.4375!
        '
        'NotesSubReport
        '
        Me.NotesSubReport.CloseBorder = False
        Me.NotesSubReport.Height = 0.0625!
        Me.NotesSubReport.Left = 0!
        Me.NotesSubReport.Name = "NotesSubReport"
        Me.NotesSubReport.Report = Nothing
        Me.NotesSubReport.ReportName = "NotesSubReport"
        Me.NotesSubReport.Top = 0.78!
        Me.NotesSubReport.Width = 7.4375!
        '
        'QuoteReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.QuoteHeader)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.QuoteFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-si" &
            "ze: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupHeaderLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubTotalValLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubtotalTitleLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GoodsServiceTitleLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QuotationTitleLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CommentsTitleLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalQuotePriceHeaderLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalPriceValHeaderLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProjectSummaryLabelTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalQuotePriceTitleLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalPriceValLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents QuoteHeader As DataDynamics.ActiveReports.GroupHeader
    Friend WithEvents QuoteFooter As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents ProductSubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents PageBreak1 As DataDynamics.ActiveReports.PageBreak
    Friend WithEvents GoodsServiceTitleLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents GroupHeaderLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents Line1 As DataDynamics.ActiveReports.Line
    Friend WithEvents Line2 As DataDynamics.ActiveReports.Line
    Friend WithEvents TotalQuotePriceTitleLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents TotalPriceValLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents SubTotalValLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents QuotationTitleLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents CommentsTitleLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents TotalQuotePriceHeaderLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents TotalPriceValHeaderLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents BudgetQuotePriceLine As DataDynamics.ActiveReports.Line
    Friend WithEvents CommentsLine As DataDynamics.ActiveReports.Line
    Friend WithEvents SubtotalTitleLabel As DataDynamics.ActiveReports.Label
    Public WithEvents CommentsDetailsLabel As DataDynamics.ActiveReports.RichTextBox
    Public WithEvents CustomerDetailsLabel As DataDynamics.ActiveReports.RichTextBox
    Public WithEvents QuoteSettings As DataDynamics.ActiveReports.RichTextBox
    Friend WithEvents ProjectSummaryLabelTitle As DataDynamics.ActiveReports.Label
    Friend WithEvents ProjectSummaryReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents ProjectSummaryLine As DataDynamics.ActiveReports.Line
    Private WithEvents OptionalGroupRichTextBox As DataDynamics.ActiveReports.RichTextBox
    Private WithEvents NotesSubReport As DataDynamics.ActiveReports.SubReport
End Class
