' Builds a "Circuit Schedule" report for a CAD document's quotation from its stock-mapping result.
' The result's group names are the data source, so the detail section runs once per group and
' shows that group's circuits, with _index kept in step with the rows. The summary sections add
' stock, optional supply/return and coil tables. The footer lists unassigned circuits only when
' mapping errors exist. The constructor sets up the warning header once, based on those same
' errors, before any section formats.
Imports System.Collections.Specialized
Imports Belderio.Library
Imports Belderio.Quotation
Imports Belderio.CAD.Document
Imports Belderio.Reports
Imports Belderio.Quotation.StockMapping
Imports Belderio.LoopCAD.Mapping
Imports Belderio.Quotation.PartItem

Partial Public Class CoilMappingReport
    Inherits Belderio.CAD.Application.MasterReportPortrait

    ''' <summary>
    ''' Distance from the page height within which a section is pushed to a new page; for a page
    ''' height of 11 a section starting below Y = 9 breaks before it.
    ''' </summary>
    Private Const PageBreakMargin As Double = 2

    ''' <summary>
    ''' Source of every table's data; each builder reads through
    ''' _document.Quotation.StockMappingResult.
    ''' </summary>
    Private _document As CADDocument
    ''' <summary>
    ''' Group names that are both the report's data source and the list GetGroupName indexes into,
    ''' so their order sets the order of detail rows.
    ''' </summary>
    Private _stringCollection As StringCollection
    ''' <summary>
    ''' Position of the group being printed; Detail1_Format reads it and advances it by one per row,
    ''' and ReportStart resets it to 0.
    ''' </summary>
    Private _index As Integer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then

        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Sub New(ByVal document As CADDocument)
        MyBase.New(document)

        Me.InitializeComponent()
        Me.ReportTitle = "Circuit Schedule"
        _document = document
        ' The same collection serves as DataSource and as the name list, so row n of the detail
        ' band pairs with item n of _stringCollection.
        _stringCollection = _document.Quotation.StockMappingResult.Groups()
        Me.DataSource = _stringCollection
        _index = 0

        ' ***** Warning Header *****
        FormatWarningHeader()
    End Sub

#Region "Summary Methods"

    Private Sub StockSummary_Format(sender As Object, e As System.EventArgs) Handles StockSummary.Format
        Try
            ' Forces this section onto a new page when it would start within PageBreakMargin of the
            ' height from GetCurrentPageHeight. If that check throws, the section is left without a
            ' forced break so the report still renders.
            If StockSummary.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - PageBreakMargin Then
                Me.StockSummary.NewPage = DataDynamics.ActiveReports.NewPage.Before
            Else
                Me.StockSummary.NewPage = DataDynamics.ActiveReports.NewPage.None
            End If

        Catch
            Me.StockSummary.NewPage = DataDynamics.ActiveReports.NewPage.None
        End Try

        ' Assign main stock reports
        Me.StockSummarySubReport.Report = GetStockSummaryTable.GenerateReport

        ' Check if supply/return is enabled
        If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled AndAlso _document.Quotation.SupplyReturnStock.Count > 0 Then

            Me.SupplyReturnSummarySR.Report = GetSupplyReturnSummaryTable.GenerateReport

        Else
            ' Remove supply/return stock summary
            Dim shrinkHeader As Boolean = Me.Label1.Visible
            Me.Label1.Height = 0
            Me.Label1.Visible = False
            Me.SupplyReturnSummarySR.Height = 0
            Me.SupplyReturnSummarySR.Visible = False
            If shrinkHeader Then
                Me.StockSummary.Height -= 0.5 'This should equal the heights of the two labels plus padding
            End If

        End If

    End Sub

    ''' <summary>
    ''' Uses the same page-break rule as the stock summary, with the same fallback to no forced
    ''' break if the height lookup throws, then attaches the coil table.
    ''' </summary>
    Private Sub CoilSummary_Format(sender As Object, e As System.EventArgs) Handles CoilSummary.Format
        Try
            If CoilSummary.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - PageBreakMargin Then
                Me.CoilSummary.NewPage = DataDynamics.ActiveReports.NewPage.Before
            Else
                Me.CoilSummary.NewPage = DataDynamics.ActiveReports.NewPage.None
            End If

        Catch
            Me.CoilSummary.NewPage = DataDynamics.ActiveReports.NewPage.None
        End Try

        ' Assign subreports
        Me.CoilSummarySubReport.Report = GetCoilSummaryTable.GenerateReport

    End Sub

#End Region

#Region "Detail Methods"

    ''' <summary>
    ''' Returns the name at _index, or an empty string when there are no groups; both calls in one
    ''' Detail1_Format see the same name because _index is only advanced afterwards.
    ''' </summary>
    Private Function GetGroupName() As String
        If _stringCollection.Count > 0 Then
            Return _stringCollection.Item(_index)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Resetting here lets the report run again from the first group, since Detail1_Format only
    ''' ever increments _index.
    ''' </summary>
    Private Sub CoilMappingReport_ReportStart(sender As Object, e As System.EventArgs) Handles MyBase.ReportStart
        _index = 0
    End Sub

    ''' <summary>
    ''' Runs once per group row: a page-break decision, then the group's label, then a circuit table
    ''' filtered to that group, then a move to the next group name.
    ''' </summary>
    Private Sub Detail1_Format(sender As Object, e As System.EventArgs) Handles Detail1.Format
        ' Used to force the page break only when other headers do not trigger
        Try

            If Detail1.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - PageBreakMargin Then
                Me.Detail1.NewPage = DataDynamics.ActiveReports.NewPage.Before
            Else
                Me.Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
            End If

        Catch
            Me.Detail1.NewPage = DataDynamics.ActiveReports.NewPage.None
        End Try

        ' Use this to specify which StockItem's circuits are displayed!
        Me.GroupHeaderLabel.Text = GetGroupName()

        ' Display non - expandable subreport
        Me.CircuitsCutScheduleSubReport.Report = GetCircuitScheduleTable(_document.Quotation.StockMappingResult.GetPartsMappedFilteredByGroup(GetGroupName)).GenerateReport
        ' Must stay last so the label and the filtered table above both use the current group;
        ' with groups "A","B" the first row shows A and leaves _index at 1 for B.
        _index += 1
    End Sub

    ''' <summary>
    ''' The unassigned-circuit table is built only when mapping errors exist; the subreport's
    ''' visibility itself was already set by FormatWarningHeader.
    ''' </summary>
    Private Sub CircuitCutScheduleFooter_Format(sender As Object, e As System.EventArgs) Handles CircuitCutScheduleFooter.Format
        ' First, check if it is necessary to show unassigned circuits
        If _document.Quotation.StockMappingResult.MappingErrors.Count > 0 Then

            Try
                If CircuitCutScheduleFooter.CurrentLocation.Y > ReportFunctions.GetCurrentPageHeight(Me) - PageBreakMargin Then
                    Me.CircuitCutScheduleFooter.NewPage = DataDynamics.ActiveReports.NewPage.Before
                Else
                    Me.CircuitCutScheduleFooter.NewPage = DataDynamics.ActiveReports.NewPage.None
                End If
            Catch
                Me.CircuitCutScheduleFooter.NewPage = DataDynamics.ActiveReports.NewPage.None
            End Try

            ' Display non - expandable subreport
            Me.UnassignCircuitsSR.Report = GetUnassignedCircuitScheduleTable.GenerateReport
        End If
    End Sub

#End Region

#Region "TableReport Definitions"

    ''' <summary>
    ''' Lists the quotation's supply/return stock. StockSummary_Format only calls this when the
    ''' add-on enables supply/return and that stock is non-empty.
    ''' </summary>
    Private Function GetSupplyReturnSummaryTable() As TableReport

        Dim tr As TableReport = ReportFunctions.FormatTableReport(New TableReport)
        tr.DataSource = _document.Quotation.SupplyReturnStock
        With tr
            ' The width argument of 0 is replaced by the explicit widths set just below.
            .AddColumn("Part Number", 0, "PartNumber", DataDynamics.ActiveReports.TextAlignment.Left)
            .AddColumn("Description", 0, "Description", DataDynamics.ActiveReports.TextAlignment.Left)
            .AddColumn("Quantity", 0, "Quantity", DataDynamics.ActiveReports.TextAlignment.Center)

            ' Adjust column widths
            .Columns("Part Number").Width = 1.6
            .Columns("Description").Width = 4.8
            .Columns("Quantity").Width = 1

            .MinimumColumnWidth = 0.1
            .AutoSizeWidth = Me.StockSummarySubReport.Width

            ' Add Footnote
            .Footnote = "*Supply/Return stock is not included in coil summary."
        End With

        Return tr

    End Function

    ''' <summary>
    ''' Wraps the whole mapping result in a summary view and shows part number, description and
    ''' quantity per stock line, using the same 7.4 total width as the supply/return table.
    ''' </summary>
    Private Function GetStockSummaryTable() As TableReport

        Dim tr As TableReport = ReportFunctions.FormatTableReport(New TableReport)
        tr.DataSource = New StockSummaryCollectionView(_document.Quotation.StockMappingResult)
        With tr
            .AddColumn("Part Number", 0, "StockPartNum", DataDynamics.ActiveReports.TextAlignment.Left)
            .AddColumn("Description", 0, "StockDescription", DataDynamics.ActiveReports.TextAlignment.Left)
            .AddColumn("Quantity", 0, "Quantity", DataDynamics.ActiveReports.TextAlignment.Center)

            ' Adjust column widths
            .Columns("Part Number").Width = 1.6
            .Columns("Description").Width = 4.8
            .Columns("Quantity").Width = 1

            .MinimumColumnWidth = 0.1
            .AutoSizeWidth = Me.StockSummarySubReport.Width
        End With

        Return tr

    End Function

    ''' <summary>
    ''' One row per mapped stock item (coil), with column widths 1.4, 1.5, 1, 2.5 and 1 (total 7.4).
    ''' The two length headers carry the circuit-length unit symbol, so a symbol "m" gives "Coil
    ''' Length (m)".
    ''' </summary>
    Private Function GetCoilSummaryTable() As TableReport

        Dim tr As TableReport = ReportFunctions.FormatTableReport(New TableReport)
        tr.DataSource = New StockItemCollectionView(_document.Quotation.StockMappingResult.StockItems)
        With tr
            .AddColumn("Coil", 1.4, "DisplayID", DataDynamics.ActiveReports.TextAlignment.Left)

            .AddColumn("Part Number", 1.5, "StockPartNumber", DataDynamics.ActiveReports.TextAlignment.Center)

            .AddColumn("Coil Length (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", 1, "LengthValueText", DataDynamics.ActiveReports.TextAlignment.Center)

            .AddColumn("Tube Type", 2.5, "MaterialName", DataDynamics.ActiveReports.TextAlignment.Center)

            .AddColumn("Length Used (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", 1, "LengthUsedValueText", DataDynamics.ActiveReports.TextAlignment.Center)
            .MinimumColumnWidth = 0.1
            .AutoSizeWidth = Me.CoilSummarySubReport.Width
        End With

        Return tr

    End Function

    ''' <summary>
    ''' Receives the parts already filtered to one group by Detail1_Format and sorts the view before
    ''' binding, so circuits print in that view's sort order rather than collection order.
    ''' </summary>
    Private Function GetCircuitScheduleTable(ByVal partItemCollection As PartItemCollection) As TableReport

        Dim tr As TableReport = ReportFunctions.FormatTableReport(New TableReport)
        ' The mapping result is passed alongside the parts so each row can show its assigned
        ' coil's display ID and length.
        Dim view As New PartItemCollectionView(partItemCollection, _document.Quotation.StockMappingResult)
        view.Sort()
        tr.DataSource = view
        With tr
            .AddColumn("Circuit", 1.4, "Name", DataDynamics.ActiveReports.TextAlignment.Left)
            .AddColumn("Length (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", 0.8, "LengthValueText", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Location", 3, "Location", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Coil", 1.1, "StockDisplayID", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Coil Length (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", 1, "StockLengthText", DataDynamics.ActiveReports.TextAlignment.Center)
            .MinimumColumnWidth = 0.1
            .AutoSizeWidth = Me.CircuitsCutScheduleSubReport.Width
        End With

        Return tr

    End Function

    ''' <summary>
    ''' Binds the mapping result's unassigned parts directly, without sorting, and shows tube type
    ''' instead of coil columns because these parts have no coil.
    ''' </summary>
    Private Function GetUnassignedCircuitScheduleTable() As TableReport

        Dim tr As TableReport = ReportFunctions.FormatTableReport(New TableReport)
        tr.DataSource = New PartItemCollectionView(_document.Quotation.StockMappingResult.UnassignedParts, _document.Quotation.StockMappingResult)
        With tr
            .AddColumn("Circuit", 1.4, "Name", DataDynamics.ActiveReports.TextAlignment.Left)
            .AddColumn("Length (" & LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol & ")", 1, "LengthValueText", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Location", 2.8, "Location", DataDynamics.ActiveReports.TextAlignment.Center)
            .AddColumn("Tube Type", 2.2, "MaterialName", DataDynamics.ActiveReports.TextAlignment.Center)
            .MinimumColumnWidth = 0.1
            .AutoSizeWidth = Me.UnassignCircuitsSR.Width
        End With

        Return tr

    End Function

#End Region


    ''' <summary>
    ''' Switches the warning header between two states: errors present, where it shows the banner,
    ''' image, error text and unassigned-circuit controls; or no errors, where everything is hidden
    ''' through FormatUnassignedWarnings.
    ''' </summary>
    Private Sub FormatWarningHeader()
        Dim ut As Belderio.Units.MeasureInputTemplate(Of Belderio.Units.UnitLength) = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate

        If _document.Quotation.StockMappingResult.MappingErrors.Count > 0 Then
            Me.WarningHeader.Visible = True
            Dim warning As String = String.Empty

            ' List the errors
            For Each mapError As Belderio.Quotation.MaterialsError In _document.Quotation.StockMappingResult.MappingErrors
                ' Each description is followed by a blank line, so errors "X" and "Y" become "X",
                ' blank, "Y", blank, and the check below appends one more newline.
                warning &= mapError.Description & vbNewLine & vbNewLine
            Next

            If Not String.IsNullOrEmpty(warning) Then
                warning = warning & vbNewLine
            End If
            ' Growing and shrinking lets the text box take the height of however many error lines
            ' were built above.
            Me.UnassignedItemsTextBox.Multiline = True
            Me.UnassignedItemsTextBox.CanGrow = True
            Me.UnassignedItemsTextBox.CanShrink = True
            Me.UnassignedLoopsWarning.Text = "Please correct all warnings and errors!"
            Me.UnassignedLoopsWarning.Visible = True
            Me.UnassignedItemsTextBox.Visible = True
            Me.UnassignedItemsTextBox.SelectionBullet = False
            Me.UnassignedItemsTextBox.Text = warning
            Me.WarningImage.Visible = True

            ' These stay visible only in the error case, matching CircuitCutScheduleFooter_Format,
            ' which fills UnassignCircuitsSR only when MappingErrors is non-empty.
            Me.UnassignCircuitsSR.Visible = True
            Me.UnassignedGroupHeaderLabel.Visible = True
            Me.UnassignedImageHeader.Visible = True
        Else
            Me.WarningHeader.Visible = False
            FormatUnassignedWarnings()
        End If
    End Sub

    ''' <summary>
    ''' Clears the warning text and hides every warning and unassigned-circuit control, so a report
    ''' with no mapping errors shows no empty warning area.
    ''' </summary>
    Private Sub FormatUnassignedWarnings()
        Me.WarningHeader.Visible = False
        Me.UnassignedLoopsWarning.Text = ""
        Me.UnassignedLoopsWarning.Visible = False
        Me.UnassignedItemsTextBox.Text = ""
        Me.UnassignedItemsTextBox.Visible = False
        Me.UnassignCircuitsSR.Visible = False
        Me.UnassignedGroupHeaderLabel.Visible = False
        Me.UnassignedImageHeader.Visible = False
        Me.WarningImage.Visible = False
    End Sub
End Class
