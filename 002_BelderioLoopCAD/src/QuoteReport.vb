' Builds a printable quotation report made up of one section per product group, each with its own
' materials table and optional subtotal, under a header and footer that carry the customer, terms,
' comments and quote total. The constructor works out the ordered list of group names and binds it
' as the report's data source, so the Detail section is formatted once per group. ReportStart
' resets the shared group index, and each Detail pass reads the name at that index and then
' advances it, so the header, detail and footer depend on the report engine calling them in that
' order.
Imports System.Collections.ObjectModel
Imports Belderio.CAD.Application
Imports Belderio.Quotation
Imports Belderio.Reports
Imports DataDynamics.ActiveReports

Public Class QuoteReport

#Region " Member Declarations "
    ''' <summary>
    ''' Caption for the non-budget total labels; ReportStart appends a colon, so it must be set
    ''' before the report runs to take effect.
    ''' </summary>
    Public Property TotalQuotePriceText As String = "Total Quote Price"
    ''' <summary>
    ''' Header of the per-item price column, which only appears when every item price is shown.
    ''' </summary>
    Public Property PriceColumnHeaderCaption As String = "Price"
    Private Const TotalColumnPadding As Double = 2.0

    ''' <summary>
    ''' The full set of quoted items. Each group's table is filtered from it, and the header and
    ''' footer totals are taken over all of it.
    ''' </summary>
    Private m_QuoteItemCollection As QuoteItemCollection 'KeyedProductCollection
    Private m_ProductGroupNames As Collection(Of String)
    ''' <summary>
    ''' Position in m_ProductGroupNames of the group being rendered; Detail1_Format advances it
    ''' after each group.
    ''' </summary>
    Private m_ProductGroupIndex As Integer
    Private m_document As Belderio.CAD.Document.CADDocument
    Private m_PriceDisplayOption As QuotationReportItem.QuoteDisplayOptionEnum
    Private m_ShowPriceMultiplier As Boolean
    Private m_IsOptionalGroupAvailable As Boolean = False
    ''' <summary>
    ''' Plain text that QuoteFooter_Format wraps in HTML for the optional-group note.
    ''' </summary>
    Private m_OptionalGroupDefaultReportText As String
    Private m_IsQuickBudgetEstimate As Boolean = False

#End Region

#Region " Constructor "
    Public Sub New(ByVal document As Belderio.CAD.Document.CADDocument, ByVal products As QuoteItemCollection, ByVal mode As QuoteItem.QuoteMode)
        MyBase.New(document)

        InitializeComponent()

        m_document = document
        ' Totals are formatted with an empty currency string, since nothing else in this class
        ' assigns Currency.
        Currency = String.Empty
        m_QuoteItemCollection = products
        ' Sets the quotation mode on the collection passed in, before any group names or totals
        ' are read from it.
        m_QuoteItemCollection.QuotationMode = mode

        'Determine if we want to use the product component data or the product drawing item data to obtain our quoted product group names.
        'This is important because for quotation mode in the extension we use product component data instead of product drawing item data, 
        'because we assume that the products will not yet have been drawn.
        Try
            'Get current group names.
            Dim productGroupNames As Dictionary(Of String, String) = products.ProductGroupsKVP()
            ' Only when the main add-on exposes IMaterialsList are the groups re-sorted and the
            ' optional-group settings read; otherwise the dictionary order is kept and the
            ' optional-group note stays off.
            If TypeOf App.AW.MainAddOn Is IMaterialsList Then
                Dim ic As IMaterialsList = CType(App.AW.MainAddOn, IMaterialsList)
                productGroupNames = ic.ComponentData.SortDisplayGroups(productGroupNames)
                m_IsOptionalGroupAvailable = ic.ComponentData.IsOptionalGroupAvaiable
                m_OptionalGroupDefaultReportText = ic.ComponentData.OptionalGroupReportText
            End If
            'Add relevant group names to the local Collection.
            m_ProductGroupNames = New Collection(Of String)
            ' The dictionary values, not the keys, become the group names, in the order the
            ' dictionary enumerates them. These same strings are later used to filter products by
            ' group.
            For Each kvp As KeyValuePair(Of String, String) In productGroupNames
                m_ProductGroupNames.Add(kvp.Value)
            Next
        Catch
            'Alternative method of generating group names list.
            m_ProductGroupNames = products.GetProductGroupNames()
        End Try

        ' One data row per group name, so the Detail section is formatted once for each group.
        Me.DataSource = m_ProductGroupNames
        m_ProductGroupIndex = 0
        CustomerDetailsLabel.Text = String.Empty
        CommentsDetailsLabel.Text = String.Empty
        QuoteSettings.Text = String.Empty

    End Sub
#End Region

#Region " Properties "
    Private Property Currency As String

    Public Property IsQuickBudgetEstimate As Boolean
        Get
            Return m_IsQuickBudgetEstimate
        End Get
        Set(ByVal value As Boolean)
            m_IsQuickBudgetEstimate = value
        End Set
    End Property

    ''' <summary>
    ''' Determines how much item price information should be displayed within the current quotatoin report.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PriceDisplayOption As QuotationReportItem.QuoteDisplayOptionEnum
        Get
            Return m_PriceDisplayOption
        End Get
        Set(value As QuotationReportItem.QuoteDisplayOptionEnum)
            m_PriceDisplayOption = value
        End Set
    End Property

    Public Property ShowPriceMultiplier As Boolean
        Get
            Return m_ShowPriceMultiplier
        End Get
        Set(value As Boolean)
            m_ShowPriceMultiplier = value
        End Set
    End Property
#End Region

#Region " Private Methods "
    Private Function GetGroupName() As String
        ' An empty name list yields an empty group name. Otherwise the index is trusted to stay
        ' below Count, which holds while Detail runs once per row.
        If m_ProductGroupNames.Count > 0 Then
            Return m_ProductGroupNames(m_ProductGroupIndex)
        Else
            Return ""
        End If
    End Function

    Private Sub QuoteReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ' Resetting here lets the report be generated again starting from the first group.
        m_ProductGroupIndex = 0
        ' A quick budget estimate swaps the title and both total captions for fixed budget wording
        ' and ignores TotalQuotePriceText.
        If IsQuickBudgetEstimate = True Then
            Me.QuotationTitleLabel.Text = "Budget Quotation For"
            Me.TotalQuotePriceHeaderLabel.Text = "Budget Quote Price:"
            Me.TotalQuotePriceTitleLabel.Text = "Budget Quote Price:"

        Else
            Me.QuotationTitleLabel.Text = "Quotation For"
            Me.TotalQuotePriceHeaderLabel.Text = TotalQuotePriceText & ":"
            Me.TotalQuotePriceTitleLabel.Text = TotalQuotePriceText & ":"
        End If
    End Sub

    ''' <summary>
    ''' Generates the materials table for a collection of purchased items.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateMaterialsSubReport(ByVal quoteItemCollection As QuoteItemCollection) As TableReport
        ' Columns are added conditionally, left to right. For example, a quick budget estimate
        ' without multiplier and with all prices shown gets Part Number 1, Description 2.7 and
        ' Price 1, totalling 4.7 before sizing.
        Dim report As TableReport = ReportFunctions.FormatTableReport(New TableReport)
        'Customize the materials table.
        With report
            .DataSource = New QuoteItemCollectionView(quoteItemCollection)
            .AddColumn("Part Number", 1, "PartNumber", TextAlignment.Left)
            .AddColumn("Description", 2.7, "DescriptionWithFootNotes", TextAlignment.Left)
            ' Unit Price and Mult. columns appear together, both driven by ShowPriceMultiplier.
            If ShowPriceMultiplier Then .AddColumn("Unit Price", 0.8, "BasePriceText", TextAlignment.Right)
            ' Quantity and Unit are left out of quick budget estimates.
            If IsQuickBudgetEstimate = False Then
                .AddColumn("Quantity", 0.6, "Quantity", TextAlignment.Center)
                .AddColumn("Unit", 0.8, "PackageDescriptor", TextAlignment.Center)
            End If
            If ShowPriceMultiplier Then .AddColumn("Mult.", 0.5, "Multiplier", TextAlignment.Center)
            If m_PriceDisplayOption = QuotationReportItem.QuoteDisplayOptionEnum.ShowAllItemPrices Then
                .AddColumn(PriceColumnHeaderCaption, 1, "PriceTotalText", TextAlignment.Right)
            End If
            ' Description is the column that grows or shrinks so the table fills the sub-report
            ' control's width.
            .VariableWidthColumn = .Columns("Description")
            .MinimumColumnWidth = 0.1
            .AutoSizeWidth = ProductSubReport.Width
        End With
        Return report
    End Function

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        'If we are nearing the bottom of the page, add a page break.
        Try
            ' Starts this group on a new page when its current position is within 2 of the page
            ' height. NewPage is set on every pass because the value would otherwise carry over to
            ' the next group, and any error while measuring falls back to no break.
            If Detail1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - 2 Then
                Detail1.NewPage = NewPage.Before
            Else
                Detail1.NewPage = NewPage.None
            End If
        Catch
            Detail1.NewPage = NewPage.None
        End Try
        Me.GroupHeaderLabel.Text = GetGroupName()
        ' GetGroupName is read again before the index is advanced, so the filter uses the same
        ' group as the label.
        Dim products As QuoteItemCollection = m_QuoteItemCollection.GetProductsByGroupName(GetGroupName(), False)
        Me.ProductSubReport.Report = CreateMaterialsSubReport(products).GenerateReport()
        ' Subtotals show for ShowAllItemPrices and ShowOnlySubTotalPrices. The footer, which holds
        ' the grand total, shows for ShowAllItemPrices and ShowOnlyTotalPrices.
        Select Case PriceDisplayOption
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowAllItemPrices
                ' Subtotals are formatted with an empty currency argument rather than Currency.
                Me.SubTotalValLabel.Text = products.PriceTotalText("")
                Me.SubtotalTitleLabel.Visible = True
                Me.SubTotalValLabel.Visible = True
                Me.QuoteFooter.Visible = True
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowOnlyTotalPrices
                Me.SubtotalTitleLabel.Visible = False
                Me.SubTotalValLabel.Visible = False
                Me.QuoteFooter.Visible = True
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowOnlySubTotalPrices
                Me.SubTotalValLabel.Text = products.PriceTotalText("")
                Me.SubtotalTitleLabel.Visible = True
                Me.SubTotalValLabel.Visible = True
                Me.QuoteFooter.Visible = False
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowNone
                Me.SubtotalTitleLabel.Visible = False
                Me.SubTotalValLabel.Visible = False
                Me.QuoteFooter.Visible = False
        End Select
        ' Advancing after rendering makes the next Detail pass take the next group name.
        m_ProductGroupIndex += 1
    End Sub

    ''' <summary>
    ''' Joins the quote terms, the add-on's pricing terms and labelled lines for the settings that
    ''' are not empty, then ends with one more line break. For example, Terms "Net 30" and ValidFor
    ''' "60 days" with everything else empty gives "Net 30", a blank line, "Valid For: 60 days",
    ''' then a blank line.
    ''' </summary>
    Private Function BuildTermsBlock() As String
        Dim terms As String
        If m_document.Quotation.QuoteSettings.Terms <> String.Empty Then
            terms = m_document.Quotation.QuoteSettings.Terms & vbCrLf & vbCrLf
        Else
            terms = String.Empty
        End If
        ' Unlike the constructor, this cast has no type check, so it expects the main add-on to
        ' implement IMaterialsList.
        Dim ic As IMaterialsList = CType(App.AW.MainAddOn, IMaterialsList)
        If ic.ComponentData.PricingTerms <> String.Empty Then
            terms = terms & ic.ComponentData.PricingTerms & vbCrLf & vbCrLf
        End If
        If m_document.Quotation.QuoteSettings.ValidFor <> String.Empty Then
            terms = terms & "Valid For: " & m_document.Quotation.QuoteSettings.ValidFor & vbCrLf
        End If
        If m_document.Quotation.QuoteSettings.Delivery <> String.Empty Then
            terms = terms & "Delivery: " & m_document.Quotation.QuoteSettings.Delivery & vbCrLf
        End If
        If m_document.Quotation.QuoteSettings.FOB <> String.Empty Then
            terms = terms & "F.O.B: " & m_document.Quotation.QuoteSettings.FOB & vbCrLf
        End If
        If m_document.Quotation.QuoteSettings.Taxes <> String.Empty Then
            terms = terms & "Taxes: " & m_document.Quotation.QuoteSettings.Taxes & vbCrLf
        End If
        terms = terms & vbCrLf
        Return terms
    End Function

    Private Sub QuoteHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuoteHeader.Format
        ' Only a heat-loss document without a budget quote drops the project summary. Its comments
        ' block is moved into the summary's place so no gap is left; every other case builds the
        ' summary sub-report.
        If m_document.DocumentType = Belderio.CAD.Document.DocumentType.ML_HEATLOSS Then
            If m_document.Quotation.BudgetQuote = False Then
                Me.ProjectSummaryReport.Visible = False
                Me.ProjectSummaryLabelTitle.Visible = False
                Me.ProjectSummaryLine.Visible = False
                Me.CommentsTitleLabel.Location = Me.ProjectSummaryLabelTitle.Location
                Me.CommentsDetailsLabel.Location = Me.ProjectSummaryReport.Location
                Me.CommentsLine.Location = Me.ProjectSummaryLine.Location
            Else
                Me.ProjectSummaryReport.Report = New MLQuoteProjectSummaryReport(m_document)
            End If
        Else
            Me.ProjectSummaryReport.Report = New MLQuoteProjectSummaryReport(m_document)
        End If

        'Set the detailed customer information.
        If Not m_document.Quotation.Customer Is Nothing Then
            ' Without a customer, the label keeps the empty text set in the constructor.
            Me.CustomerDetailsLabel.Text = m_document.Quotation.Customer.ToString
        End If

        'Set the terms.
        If Not m_document.Quotation.QuoteSettings Is Nothing Then
            Me.QuoteSettings.Text = BuildTermsBlock()
        End If

        'Set the comments.
        If Not MyBase.Project.Quotation.QuoteSettings Is Nothing Then
            Dim CommentBlock As String = m_document.Quotation.QuoteSettings.Comments
            ' Read-only comments follow the user's comments after a blank line.
            If m_document.Quotation.QuoteSettings.ReadOnlyOEMComments <> String.Empty Then
                CommentBlock = CommentBlock & vbCrLf & vbCrLf & m_document.Quotation.QuoteSettings.ReadOnlyOEMComments
            End If
            Me.CommentsDetailsLabel.Text = CommentBlock
        End If

        'Configure the price option parts of this report (this section).
        Select Case PriceDisplayOption
            ' Every option except ShowNone shows the whole-collection total in the header.
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowAllItemPrices
                Me.TotalPriceValHeaderLabel.Visible = True
                Me.TotalQuotePriceHeaderLabel.Visible = True
                Me.TotalPriceValHeaderLabel.Text = m_QuoteItemCollection.PriceTotalText(Currency)
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowOnlyTotalPrices
                Me.TotalPriceValHeaderLabel.Visible = True
                Me.TotalQuotePriceHeaderLabel.Visible = True
                Me.TotalPriceValHeaderLabel.Text = m_QuoteItemCollection.PriceTotalText(Currency)
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowOnlySubTotalPrices
                Me.TotalPriceValHeaderLabel.Visible = True
                Me.TotalQuotePriceHeaderLabel.Visible = True
                Me.TotalPriceValHeaderLabel.Text = m_QuoteItemCollection.PriceTotalText(Currency)
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowNone
                Me.TotalPriceValHeaderLabel.Visible = False
                Me.TotalQuotePriceHeaderLabel.Visible = False
        End Select


    End Sub

    ''' <summary>
    ''' Formats the "GroupFooter" section of the quotation report
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub QuoteFooter_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuoteFooter.Format

        'Configure the value in the optional group reporting footer RTB 
        If Me.m_IsOptionalGroupAvailable = True And m_QuoteItemCollection.GetProductsByGroupName("Optional", False).Count > 0 Then

            ' The default text is inserted into the HTML unchanged, with fixed Arial 9pt styling.
            Me.OptionalGroupRichTextBox.Html = "<body><font style=""font-family:arial;font-size:9pt;"">" & m_OptionalGroupDefaultReportText & "</font></body>"
        Else
            ' Height is zeroed as well as hiding the box, so the hidden box takes no vertical
            ' space in the footer.
            Me.OptionalGroupRichTextBox.Height = 0
            Me.OptionalGroupRichTextBox.Visible = False
        End If

        'Configure the footnotes footer sub-report if there are footnotes
        If Not m_document.Quotation.MaterialsFootNotes Is Nothing AndAlso _
            m_document.Quotation.MaterialsFootNotes.Count > 0 Then
            ' Footnotes appear only when the list exists and has entries. Otherwise the sub-report
            ' collapses the same way as the optional-group box.
            Me.NotesSubReport.Report = New FootnotesSubReport(m_document.Quotation.MaterialsFootNotes)
        Else
            Me.NotesSubReport.Height = 0
            Me.NotesSubReport.Visible = False
        End If


        'Configure the total; price part of this report (this section).
        Select Case PriceDisplayOption
            ' Mirrors the header: every option except ShowNone shows the grand total, though the
            ' footer itself is hidden for ShowOnlySubTotalPrices and ShowNone.
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowAllItemPrices
                Me.TotalPriceValLabel.Visible = True
                Me.TotalQuotePriceTitleLabel.Visible = True
                Me.TotalPriceValLabel.Text = m_QuoteItemCollection.PriceTotalText(Currency)
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowOnlyTotalPrices
                Me.TotalPriceValLabel.Visible = True
                Me.TotalQuotePriceTitleLabel.Visible = True
                Me.TotalPriceValLabel.Text = m_QuoteItemCollection.PriceTotalText(Currency)
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowOnlySubTotalPrices
                Me.TotalPriceValLabel.Visible = True
                Me.TotalQuotePriceTitleLabel.Visible = True
                Me.TotalPriceValLabel.Text = m_QuoteItemCollection.PriceTotalText(Currency)
            Case QuotationReportItem.QuoteDisplayOptionEnum.ShowNone
                Me.TotalPriceValLabel.Visible = False
                Me.TotalQuotePriceTitleLabel.Visible = False
        End Select

    End Sub
#End Region

End Class
