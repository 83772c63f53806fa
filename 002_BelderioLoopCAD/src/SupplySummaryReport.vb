' Lays out a supply summary report for a CAD document's radiant heating system. The header section
' fills two subreports: a supply report and a manifold summary table whose columns depend on the
' drawing-only setting and on whether supply/return piping is enabled. The header also shows a
' supplemental warning label when there is warning text. The detail section is bound to the sorted
' water temperature supplies and prints one label and one circuit details subreport per supply. It
' steps through the supplies with a shared counter rather than reading the bound record.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports Belderio.Reports
Imports Belderio.CAD.Document
Imports System.ComponentModel
Imports Belderio.Utilities.CollectionExtensionMethods
Imports Belderio.Radiant
Imports Belderio.Reports.Extensions
Imports Belderio.CAD.Application


Partial Public Class SupplySummaryReport

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Binding the data source makes ActiveReports raise Detail1.Format once per supply, in list
    ''' order.
    ''' </summary>
    Public Sub New(project As CADDocument)
        MyBase.new(project)
        InitializeComponent()

        _CADdocument = project
        _WaterTemps = project.RadiantHeatingSystem.WaterTempSupplies

        ' The detail handler reads supplies by position, so this sort sets the order in which
        ' supplies print.
        _WaterTemps.Sort()

        If Not project.RadiantQuickDesign Then
            'This assumes that the minimum required manifolds already exist in the system. If that is not true, 
            'activereports will call detail1_format for each of the missing manifolds which will cause an unhandled exception in supply 
            'label creation.

            Me.DataSource = _WaterTemps
        Else
            ' Quick design binds no data source and hides the per-supply section.
            Detail1.Visible = False
        End If
    End Sub

    Private Sub _SupplySummaryHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupplyHeader.Format
        ' Both subreports are given the supply subreport's width, so the two tables come out the
        ' same width.
        SupplySummarySubReport.Report = ReportFunctions.CreateSupplyReport(MyBase.Project, SupplySummarySubReport.Width)
        ManifoldSummarySubReport.Report = CreateManifoldSummaryReport(SupplySummarySubReport.Width)
        lblSupplySummaryNotes.Text = "(1) Head loss may contain additional head loss from manifold body, control valves and supply/return tubing if specified"
        Dim text As String = String.Empty
        lblSupplySummaryNotes.Text = text

        Dim txt As String = ReportFunctions.ShowSupplementalWarningText(_CADdocument)
        If txt <> String.Empty Then
            lblSupplemental.Visible = True
            lblSupplemental.Text = txt
        Else
            lblSupplemental.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Drawing-only documents hide every flow, temperature and head loss column.
    ''' </summary>
    Private ReadOnly Property ShowCalculations As Boolean
        Get
            Return Not _CADdocument.DesignSettings.DrawingOnly
        End Get
    End Property


    ''' <summary>
    ''' The column set depends on two flags. With calculations shown and supply/return enabled there
    ''' are 12 columns: Name, Circuits, Flowrate, Required, Supplied, Type, S/R Length, S/R Pipe,
    ''' Manifold, Circuit, S/R and Total head loss. With drawing only and supply/return off there
    ''' are 3: Name, Circuits, Type.
    ''' </summary>
    Private Function CreateManifoldSummaryReport(ByVal width As Double) As ActiveReport
        Dim report As New TableReport
        ' The formatted report returned here replaces the freshly created one.
        report = ReportFunctions.FormatTableReport(report)


        With report
            .DataSource = ReportFunctions.GetRHManifoldSummary(MyBase.Project)
            .AddColumn("Manifold Name", "Name", TextAlignment.Left)
            .AddColumn("Circuits", "NumberOfCircuits", TextAlignment.Center)
            If ShowCalculations Then
                .AddColumn("Flowrate", "TotalFlowrateText", TextAlignment.Center)
                .AddColumn("Required" & ControlChars.CrLf & "Temp.", "MaxRequiredTempText", TextAlignment.Center)
                .AddColumn("Supplied" & ControlChars.CrLf & "Temp.", "SuppliedTempText", TextAlignment.Center)
            End If
            .AddColumn("Manifold Type", "ManifoldTypeText", TextAlignment.Center)

            If LoopCADAddOnBase.Instance().IsSupplyReturnEnabled Then
                .AddColumn("S/R" & ControlChars.CrLf & "Length¹", "SupplyReturnLengthText", TextAlignment.Center)
                .AddColumn("S/R" & ControlChars.CrLf & "Pipe", "SupplyReturnTubeTypeName", TextAlignment.Center)
                .Columns("S/R" & ControlChars.CrLf & "Pipe").MaximumColumnWidth = 1
            End If


            If ShowCalculations Then
                .AddColumn("Manifold\nHead Loss", "ManifoldBodylossText", TextAlignment.Center)
                .AddColumn("Circuit\nHead Loss", "CircuitHeadlossText", TextAlignment.Center)

            End If
            If ShowCalculations And LoopCADAddOnBase.Instance().IsSupplyReturnEnabled Then
                .AddColumn("S/R" & ControlChars.CrLf & "Head Loss", "SupplyReturnHeadlossText", TextAlignment.Center)
            End If
            If ShowCalculations Then
                .AddColumn("Total\nHead Loss²", "MaxHeadLossText", TextAlignment.Center)
            End If

            ' The name column takes up the leftover width but is capped at 2.
            .VariableWidthColumn = .Columns("Manifold Name")
            .MinimumColumnWidth = 0.1
            .Columns("Manifold Name").MaximumColumnWidth = 2
            .Footnote = "(1) S/R Length = one way"
            ' The wording of note (2) depends on whether supply/return piping can add to the
            ' total.
            If Not LoopCADAddOnBase.Instance().IsSupplyReturnEnabled Then
                .Footnote &= ", (2) Total Head loss includes manifold and circuit head loss."
            Else
                .Footnote &= ", (2) Total Head loss includes manifold, circuits and supply/return piping if specified."
            End If

            ' The table is sized to fit the width passed in by the header handler.
            .AutoSizeWidth = CSng(width)
        End With
        Return report.GenerateReport
    End Function

    Private Sub _SupplyTubingDetailGroup_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        ' The handler gets no record, so it takes the supply at the counter, which starts at 0.
        Dim supply As WaterTemperatureSupply = _WaterTemps(_SupplyIndex)

        If Not _CADdocument.DesignSettings.DrawingOnly Then
            ' Outside drawing-only mode, the label adds the heating temperature with units, for
            ' example "Name ( value units )".
            SupplyLabel.Text = supply.Name & " ( " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(supply.Heating_Temperature) & " )"
        Else
            SupplyLabel.Text = supply.Name
        End If

        If Not _CADdocument.RadiantQuickDesign Then
            Dim report As New TubingCircuitDetailsReport(_CADdocument, supply)
            ManifoldReport.Report = report
        Else
            ManifoldReport.Report = Nothing
        End If
        ' Moving the counter after each detail keeps the nth detail paired with the nth sorted
        ' supply.
        _SupplyIndex += 1
    End Sub

    Private _CADdocument As CADDocument
    Private _WaterTemps As WaterTempSupplyCollection
    ''' <summary>
    ''' Position in _WaterTemps of the next supply to format.
    ''' </summary>
    Private _SupplyIndex As Integer
End Class
