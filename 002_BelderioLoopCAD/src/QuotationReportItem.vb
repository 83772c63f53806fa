' Builds the quotation report for the current document's selected products and offers it through
' the IReport members. The quote mode is fixed when the item is constructed. The price display
' option and the multiplier flag are set through public properties, and the options control is
' handed this item. CreateReport reads the current document's quotation on each access and copies
' these settings into a new QuoteReport. It returns Nothing when there is no document or
' quotation, or when the user chooses to return to the materials step.
Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.Quotation
Public Class QuotationReportItem
    Implements IReport
    Private quoteReportOptions As QuoteReportOptionControl
    ''' <summary>
    ''' The chosen value is passed unchanged to QuoteReport.PriceDisplayOption; the field defaults
    ''' to ShowAllItemPrices because that member is 0.
    ''' </summary>
    Public Enum QuoteDisplayOptionEnum
        ShowAllItemPrices = 0
        ShowOnlyTotalPrices = 1
        ShowOnlySubTotalPrices = 2
        ShowNone = 3
    End Enum
    Private _priceDisplayOption As QuoteDisplayOptionEnum
    Private _quoteMode As QuoteItem.QuoteMode
    ''' <summary>
    ''' Stays False until the property is set, so multipliers are not shown by default.
    ''' </summary>
    Private _showPriceMultiplier As Boolean
    ''' <summary>
    ''' The mode is kept for the item's lifetime and passed to every QuoteReport it builds.
    ''' </summary>
    Sub New(ByVal quoteMode As QuoteItem.QuoteMode)
        _quoteMode = quoteMode
    End Sub
    Public Property QuotePriceDisplayOption As QuoteDisplayOptionEnum
        Get
            Return _priceDisplayOption
        End Get
        Set(ByVal value As QuoteDisplayOptionEnum)
            _priceDisplayOption = value
        End Set
    End Property
    Public Property QuoteShowPriceMultiplier As Boolean
        Get
            Return _showPriceMultiplier
        End Get
        Set(ByVal value As Boolean)
            _showPriceMultiplier = value
        End Set
    End Property
    Private ReadOnly Property Category As String Implements IReport.Category
        Get
            Return "Radiant Heating"
        End Get
    End Property

    Private ReadOnly Property CreateReport As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso App.ApplicationWorkspace.CurrentDocument.Quotation IsNot Nothing Then
                ' When the quotation is dirty and a main form exists, the user is asked first. Yes
                ' switches to the MATERIALS view and returns Nothing, so no report opens. No
                ' continues with the current list.
                If App.AW.CurrentDocument.Quotation.IsDirty And App.AW.MainForm IsNot Nothing Then
                    If MsgBox("The current materials list has not been updated to reflect the latest design changes. It is recommended that you return to the Materials List step and update the materials." & vbNewLine & vbNewLine & "Do you want to return the Materials step now?  (Click No to view the report as is.)", MsgBoxStyle.YesNo, "Quotation Report") = MsgBoxResult.Yes Then
                        App.AW.MainForm.ShowViewByName("MATERIALS")
                        Return Nothing
                    End If
                End If
                Dim qis As QuoteItemCollection = App.ApplicationWorkspace.CurrentDocument.Quotation.SelectedProducts
                Dim qr As New QuoteReport(App.AW.CurrentDocument, qis, _quoteMode)
                qr.AdditionalFooter = My.Resources.QuoteBelderioDisclaimer
                ' Any exception while reading the pricing version is caught, so qr.PricingVersion
                ' is left unassigned and the report is still built.
                Try
                    Dim txt As IMaterialsList = CType(App.AW.MainAddOn, IMaterialsList)
                    If App.ApplicationWorkspace.CurrentDocument.Quotation.PricingVersion IsNot Nothing Then
                        qr.PricingVersion = App.ApplicationWorkspace.CurrentDocument.Quotation.PricingVersion.ToString
                    End If
                Catch ex As Exception

                End Try
                qr.Disclaimer = LoopCADAddOnBase.Instance.ReportDisclaimer
                ' The report is shown in trial mode only for Commercial documents.
                qr.ShowWhenInTrialMode = (App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.Commercial)
                If App.AW.CurrentDocument.Quotation.BudgetQuote Then
                    qr.ReportTitle = "Budget Quotation"
                Else
                    qr.ReportTitle = "Quotation"
                End If
                ' The name follows the title, so a budget quote is named "Budget Quotation".
                qr.Name = qr.ReportTitle
                qr.PriceDisplayOption = QuotePriceDisplayOption
                qr.ShowPriceMultiplier = QuoteShowPriceMultiplier
                ' For example, with the option on and no selected product carrying a multiplier,
                ' the labels are "Total List Price" and "List Price". If any product has a
                ' multiplier, or the option is off, they are "Total Quote Price" and "Price".
                If LoopCADAddOnBase.Instance.QuoteReportOptions.ShowAsListPricesWhenNoMultipliers And Not App.AW.CurrentDocument.Quotation.SelectedProducts.HasAnyMultipliers Then
                    qr.TotalQuotePriceText = "Total List Price"
                    qr.PriceColumnHeaderCaption = "List Price"
                Else
                    qr.TotalQuotePriceText = "Total Quote Price"
                    qr.PriceColumnHeaderCaption = "Price"
                End If
                Return qr
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private ReadOnly Property Description As String Implements IReport.Description
        Get
            Return "Quotation"
        End Get
    End Property

    Private ReadOnly Property Enabled As String Implements IReport.Enabled
        Get
            ' The report is enabled only when there is a current document with at least one
            ' selected product; an empty collection disables it.
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing AndAlso App.AW.CurrentDocument.Quotation.SelectedProducts IsNot Nothing AndAlso App.AW.CurrentDocument.Quotation.SelectedProducts.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property Name As String Implements IReport.Name
        Get
            Return "Quotation Report"
        End Get
    End Property

    Private ReadOnly Property OptionsControl As IReportOptionControl Implements IReport.OptionsControl
        Get
            ' A new control is built on every read and replaces the one held in the field.
            quoteReportOptions = New QuoteReportOptionControl()
            quoteReportOptions.setItem(Me)
            Return quoteReportOptions
        End Get
    End Property

    Public ReadOnly Property ID As String Implements IReport.ID
        Get
            Return "ID_Quotation"
        End Get
    End Property

End Class
