' Supplies the radiant-heating "Coil Schedule" report through IReport, plus read-only view classes
' that bind parts, stock items and stock totals to report fields. CreateReport first recalculates
' an invalid radiant design, then checks that the quotation's materials and stock mapping are
' current, offering to send the user to the Materials step, and only then builds a
' CoilMappingReport for the current document. Enabled gates the report on document type, selected
' products and a non-empty stock mapping. The view classes wrap a part or stock item and format
' lengths with the shared circuit-length template, and the summary view counts how many mapped
' stock items share each stock ID.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Linq
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.Library
Imports Belderio.Quotation
Imports DataDynamics.ActiveReports

Public Class CoilMappingReportItem
    Implements IReport

    Public ReadOnly Property Category As String Implements IReport.Category
        Get
            Return "Radiant Heating"
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when a main form exists and the user clicks Yes, after switching to the
    ''' MATERIALS view; callers treat True as "abandon the report". With no main form, or on No, it
    ''' returns False and the report is built as is.
    ''' </summary>
    Private Function CheckMaterialsStepBookKeeping() As Boolean
        If App.AW.MainForm IsNot Nothing Then
            If MsgBox("The current materials list has not been updated to reflect the latest design changes. " &
                      "It is recommended that you return to the Materials List step and update the materials." &
                      ControlChars.NewLine & ControlChars.NewLine _
                    & "Do you want to return the Materials step now?  (Click No to view the report as is.)",
                        MsgBoxStyle.YesNo, "Quotation Report") = MsgBoxResult.Yes Then
                App.AW.MainForm.ShowViewByName("MATERIALS")
                Return True
            End If
        End If
        Return False
    End Function
    Public ReadOnly Property CreateReport As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            ' An invalid radiant design triggers a full calculation before anything is read, so
            ' the stock mapping checks below work on calculated data.
            If App.AW.CurrentDocument IsNot Nothing AndAlso (App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid = False) Then
                LoopCADAddOnBase.RadiantCalculations.FullCalculation()
            End If
            If App.ApplicationWorkspace.CurrentDocument IsNot Nothing Then

                If App.ApplicationWorkspace.CurrentDocument.Quotation IsNot Nothing Then
                    ' A dirty quotation skips the stock mapping check and goes straight to the
                    ' prompt; declining it still builds the report.
                    If App.AW.CurrentDocument.Quotation.IsDirty Then
                        If CheckMaterialsStepBookKeeping() Then
                            Return Nothing
                        End If
                    Else
                        Dim invalidStockMapping As Boolean = False
                        ' A fresh materials project is built from the document so the stored stock
                        ' mapping can be checked against the current design.
                        Dim mlf As Radiant.GenericMaterials.MLFramework.MaterialsListProject = Materials.MaterialsProjectCreator.CreateMaterialsProject(App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)
                        ' Validation gets the cloned stored mapping, or a new empty mapping when
                        ' none is stored, rather than the stored result itself.
                        Dim currentMapping = New StockMapping
                        If App.AW.CurrentDocument.Quotation.StockMappingResult IsNot Nothing Then
                            currentMapping = App.AW.CurrentDocument.Quotation.StockMappingResult.Clone
                        End If
                        If Not Materials.StockCutter.IsMappingSolutionValid(mlf, currentMapping,
                                                                            LoopCADAddOnBase.RadiantProvider.ComponentsData.TubeCoils) Then
                            invalidStockMapping = True
                        Else
                            ' Only on a valid mapping are circuit names written, and they go onto
                            ' the stored StockMappingResult, not onto the clone used for
                            ' validation.
                            Materials.StockCutter.UpdateCircuitNames(mlf,
                                                                     App.AW.CurrentDocument.Quotation.StockMappingResult)
                        End If
                        ' An invalid mapping reuses the same prompt, and returning to Materials
                        ' aborts the report with Nothing.
                        If invalidStockMapping Then
                            If CheckMaterialsStepBookKeeping() Then
                                Return Nothing
                            End If

                        End If
                    End If

                    Dim itemsOnQuote = App.ApplicationWorkspace.CurrentDocument.Quotation.SelectedProducts
                    Dim rpt = New CoilMappingReport(App.AW.CurrentDocument)

                    rpt.AdditionalFooter = My.Resources.QuoteBelderioDisclaimer
                        rpt.PageFooterLabel.Text = ""

                        rpt.Disclaimer = LoopCADAddOnBase.Instance.ReportDisclaimer
                        ' The report shows in trial mode only for Project documents; Solutions
                        ' documents leave this False.
                        rpt.ShowWhenInTrialMode = App.AW.CurrentDocument.DocumentType = DocumentType.Project

                        ' The report name comes from the title the report sets for itself, so it
                        ' follows the document rather than this item's Name.
                        rpt.Name = rpt.ReportTitle

                    Return rpt
                    End If
            End If
                ' Reached when there is no current document or no quotation.
                Return Nothing

        End Get
    End Property

    Public ReadOnly Property Description As String Implements IReport.Description
        Get
            Return "Coil Schedule"
        End Get
    End Property

    Public ReadOnly Property Enabled As String Implements IReport.Enabled
        Get
            ' The report is offered only for Project or Solutions documents that have at least one
            ' selected product and a stock mapping whose TotalPartCount is above zero. For
            ' example, a Project with products but a mapping of zero parts stays disabled.
            If Not App.ApplicationWorkspace.CurrentDocument Is Nothing AndAlso (App.ApplicationWorkspace.CurrentDocument.DocumentType = CAD.Document.DocumentType.Project Or App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.Solutions) Then
                If App.AW.CurrentDocument.Quotation.SelectedProducts IsNot Nothing AndAlso App.AW.CurrentDocument.Quotation.SelectedProducts.Count > 0 Then
                    If Not App.AW.CurrentDocument.Quotation.StockMappingResult Is Nothing AndAlso App.AW.CurrentDocument.Quotation.StockMappingResult.TotalPartCount > 0 Then
                        Return True
                    End If
                End If
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Name As String Implements IReport.Name
        Get
            Return "Coil Schedule"
        End Get
    End Property

    ''' <summary>
    ''' This report has no options, so no options control is offered.
    ''' </summary>
    Public ReadOnly Property OptionsControl As IReportOptionControl Implements IReport.OptionsControl
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ID As String Implements IReport.ID
        Get
            Return "ID_CoilSchedule"
        End Get
    End Property
End Class

'Part View for the visible data
Public Class PartItemCollectionView
    Inherits Library.SortedBindingList(Of PartItemView)

    ''' <summary>
    ''' Each part is paired with the stock item that StockMapping returns for its SourceID, so the
    ''' view can show where the part was cut from.
    ''' </summary>
    Public Sub New(ByVal PartItems As PartItem.PartItemCollection, ByVal StockMapping As StockMapping)
        For Each part In PartItems
            Add(New PartItemView(part, StockMapping.GetStockForPart(part.SourceID)))
        Next
    End Sub

    Public Sub Sort()
        Try

            ' Sorts in place by the Name property in ascending alphanumeric order. Any exception
            ' from the sort is caught and ignored.
            Belderio.Library.SortAlphaNum.SortByAlphaNum(Me, "Name", Belderio.Library.SortAlphaNum.SortOrder.Ascending)
        Catch ex As Exception

        End Try

    End Sub
End Class

''' <summary>
''' Wraps one part and the stock item it maps to. The Stock properties read that stock item.
''' </summary>
Public Class PartItemView
    Public Sub New(ByVal Part As PartItem, ByVal SourceStock As StockItem)
        mPart = Part
        mStock = SourceStock
    End Sub

    Private mPart As PartItem
    Private mStock As StockItem

    Public ReadOnly Property Name As String
        Get
            Return mPart.Name
        End Get
    End Property


    Public ReadOnly Property LengthValueText As String
        Get
            ' Part and stock lengths go through the same circuit-length template, so they print in
            ' the same units and format.
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(mPart.Length)
        End Get
    End Property

    Public ReadOnly Property Location As String
        Get
            Return mPart.Location
        End Get
    End Property

    Public ReadOnly Property StockDisplayID As String
        Get
            Return mStock.DisplayID
        End Get
    End Property

    Public ReadOnly Property StockLengthText As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(mStock.Length)
        End Get
    End Property

    Public ReadOnly Property MaterialName As String
        Get
            Return mPart.MaterialName
        End Get
    End Property
End Class

Public Class StockItemCollectionView
    Inherits Library.SortedBindingList(Of StockItemView)

    ''' <summary>
    ''' Builds one view per stock item, in the collection's order, with no sorting.
    ''' </summary>
    Public Sub New(ByVal StockItems As StockItem.StockItemCollection)
        For Each stock In StockItems
            Add(New StockItemView(stock))
        Next
    End Sub
End Class


Public Class StockItemView

    Public Sub New(ByVal stock As StockItem)
        mStock = stock
    End Sub

    Private mStock As StockItem

    Public ReadOnly Property DisplayID As String
        Get
            Return mStock.DisplayID
        End Get
    End Property

    Public ReadOnly Property StockPartNumber As String
        Get
            Return mStock.StockPartNumber
        End Get
    End Property

    Public ReadOnly Property LengthValueText As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(mStock.Length)
        End Get
    End Property

    Public ReadOnly Property MaterialName As String
        Get
            Return mStock.MaterialName
        End Get
    End Property

    Public ReadOnly Property LengthUsedValueText As String
        Get
            ' Shows how much of the stock length the mapping consumed, next to the full Length
            ' shown above.
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(mStock.UsedLength)
        End Get
    End Property

End Class

Public Class StockSummaryCollectionView
    Inherits Library.SortedBindingList(Of StockSummaryView)

    ''' <summary>
    ''' Builds one row per unique stock item, with a quantity equal to the number of entries in the
    ''' mapping's StockItems that share its StockID. For example, three entries with the same
    ''' StockID give that row a quantity of 3.
    ''' </summary>
    Public Sub New(ByVal StockMapping As StockMapping)
        Dim uniqueStock = StockMapping.GetUniqueStockItems()
        For Each stockItem In uniqueStock
            Add(New StockSummaryView(stockItem, CInt(CountMatchingStockItems(stockItem, StockMapping.StockItems))))
        Next
    End Sub

    ''' <summary>
    ''' Scans the whole collection once for each unique item and matches on StockID only. The count
    ''' is kept as a Double and turned into an Integer by CInt at the call site.
    ''' </summary>
    Private Function CountMatchingStockItems(stockItem As StockItem, stockItems As StockItem.StockItemCollection) As Double
        Dim matchCount As Double
        For Each itm In stockItems
            If itm.StockID = stockItem.StockID Then
                matchCount += 1
            End If
        Next

        Return matchCount
    End Function
End Class

''' <summary>
''' One row of the stock summary: a stock item's part number and descriptions, plus how many times
''' it appears in the mapping.
''' </summary>
Public Class StockSummaryView

    Public Sub New(ByVal Stock As StockItem, ByVal Quantity As Integer)
        mStock = Stock
        mQuantity = Quantity
    End Sub

    Private mStock As StockItem
    Private mQuantity As Integer

    Public ReadOnly Property StockPartNum As String
        Get
            Return mStock.StockPartNumber
        End Get
    End Property

    Public ReadOnly Property StockDescription As String
        Get
            Return mStock.StockDescription
        End Get
    End Property

    Public ReadOnly Property CombinedDescription As String
        Get
            Return mStock.CombinedDescription
        End Get
    End Property

    Public ReadOnly Property Quantity As String
        Get
            ' The quantity is stored as an Integer but exposed as text for binding to report
            ' fields.
            Return mQuantity.ToString
        End Get
    End Property

End Class
