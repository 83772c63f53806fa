' Shows one subreport holding a manifold summary table, in a heating or a cooling layout chosen by
' IsCooling. Each time the detail section formats, a fresh TableReport is built from
' GetMLRHManifoldSummary of the project passed to the constructor. Its columns depend on three
' tests: calculations are hidden for drawing-only projects, a fluid type column appears only with
' multiple fluid types, and supply/return columns appear when the add-on enables them for the
' project. The table is then sized to the subreport and generated into it.
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Reports
Imports DataDynamics.ActiveReports

Public Class MLManifoldSummaryReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Set once by the constructor and read only when the report formats, so it must not be Nothing
    ''' by then.
    ''' </summary>
    Private _materialsListProject As MaterialsListProject

    ''' <summary>
    ''' Read in the detail Format handler, so it must be set before the report runs.
    ''' </summary>
    Public Property IsCooling As Boolean = False
    ''' <summary>
    ''' When DrawingOnly is True, the flow, fluid, head loss, temperature and capacity columns are
    ''' left out of both layouts.
    ''' </summary>
    Private ReadOnly Property ShowCalculations As Boolean
        Get
            Return Not _materialsListProject.Settings.DrawingOnly
        End Get
    End Property

    Protected ReadOnly Property Project As MaterialsListProject
        Get
            Return Me._materialsListProject
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent creates the designer sections, including ManifoldSummaryDetail, whose
    ''' Format event drives the table build.
    ''' </summary>
    Public Sub New(project As MaterialsListProject)
        'Needed for Data Dynamics Reporting Designer Support
        Me.InitializeComponent()
        _materialsListProject = project
    End Sub
#Region " Properties "

    Public Property ShowFieldZoneNumber As Boolean = True

#End Region

#Region " Event Handlers "

#Region "Detail Section"

    ''' <summary>
    ''' Builds a new table on every format pass instead of caching one, so it always reflects the
    ''' current project and flags.
    ''' </summary>
    Private Sub ManifoldSummaryDetail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManifoldSummaryDetail.Format

        'Set the manifold summary subreport
        Dim mainReport As TableReport
        If IsCooling Then
            mainReport = CreateCoolingManifoldSummaryReport()
        Else
            mainReport = CreateHeatingManifoldSummaryReport()
        End If
        ' The table is kept slightly narrower than its host. For example, a subreport width of 7.5
        ' gives an AutoSizeWidth of 7.45.
        mainReport.AutoSizeWidth = Me.ManifoldSummaryDetailSubReport.Width - 0.05
        Me.ManifoldSummaryDetailSubReport.Report = mainReport.GenerateReport
    End Sub

#End Region

#End Region

#Region " Private Methods "

    Private Function CreateHeatingManifoldSummaryReport() As TableReport
        ' The shared table formatting is applied before any columns are added.
        Dim report As TableReport = ReportFunctions.FormatTableReport(New TableReport)

        With report
            'set the data source
            .DataSource = MLReportFunctions.GetMLRHManifoldSummary(Me._materialsListProject)
            'build the columns
            .AddColumn("Manifold Name", "Name", DataDynamics.ActiveReports.TextAlignment.Left)
            ' Headers use vbCrLf to split over two lines. The header text is also the key used
            ' later with .Columns(...), so changing a header means changing its lookups too.
            .AddColumn("#" & vbCrLf & "Zones", "NumberOfZones")
            .AddColumn("#" & vbCrLf & "Circuits", "NumberOfCircuits")

            If ShowCalculations Then
                .AddColumn("Flow", "TotalFlowrateText")
                If _materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
                    .AddColumn("Fluid Type", "FluidType")
                End If
                ' The superscript ¹ ties this header to footnote (1).
                .AddColumn("Head" & vbCrLf & "Loss¹", "HeadlossTotalText")
                .AddColumn("Required" & vbCrLf & "Temp.", "HeatingRequiredTempText")
                .AddColumn("Supplied" & vbCrLf & "Temp.", "HeatingSuppliedTempText")
                .AddColumn("Temp" & vbCrLf & "Drop", "HeatingTempDropText")
            End If
            .AddColumn("Manifold Type", "ManifoldTypeText")
            .AddColumn("Control" & vbCrLf & "Type", "ControlTypeText")
            .AddColumn("#" & vbCrLf & "Actuators", "NumActuatorsText")
            ' Without supply/return, footnote (1) covers only the manifold and circuit head loss.
            If LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(_materialsListProject) Then
                .AddColumn("S/R" & vbCrLf & "Length²", "SupplyReturnLengthText")
                .AddColumn("S/R" & vbCrLf & "Pipe", "SupplyReturnTubeTypeName")
                .Columns("S/R" & vbCrLf & "Pipe").MaximumColumnWidth = 1.3!
            Else
                .Footnote = "(1) Total Head loss includes manifold and circuit head loss"
            End If

            ' This overwrites the footnote when both tests hold. With supply/return enabled but
            ' calculations hidden, no footnote is set at all.
            If ShowCalculations And LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(_materialsListProject) Then
                .Footnote = "(1) Total Head loss includes manifold, circuits and supply/return piping if specified. (2) S/R Length = one way"
            End If
            ' Manifold Name takes up any spare width, but never more than 1.3.
            .VariableWidthColumn = .Columns("Manifold Name")
            .MinimumColumnWidth = 0.1F
            .Columns("Manifold Name").MaximumColumnWidth = 1.3F
            .Columns("Manifold Type").MaximumColumnWidth = 1.3F
            ' The Contains check avoids a missing-key lookup, because this column exists only when
            ' calculations are shown.
            If _materialsListProject.WaterTemperatures.HasMultipleFluidTypes And .Columns.Contains("Fluid Type") Then .Columns("Fluid Type").MaximumColumnWidth = 0.75F
            .Columns("Control" & vbCrLf & "Type").MaximumColumnWidth = 1.0!

        End With

        Return report
    End Function
    Private Function CreateCoolingManifoldSummaryReport() As TableReport
        Dim report As TableReport = ReportFunctions.FormatTableReport(New TableReport)

        With report
            'set the data source
            .DataSource = MLReportFunctions.GetMLRHManifoldSummary(Me._materialsListProject)
            'build the columns
            .AddColumn("Manifold Name", 0.8F, "Name", DataDynamics.ActiveReports.TextAlignment.Left)
            .AddColumn("#" & vbCrLf & "Zones", "NumberOfZones")
            .AddColumn("#" & vbCrLf & "Circuits", "NumberOfCircuits")

            If ShowCalculations Then
                .AddColumn("Flow", "TotalFlowrateText")
                ' The header here is "Fluid" & vbCrLf & "Type", not "Fluid Type", so the lookup
                ' further down must use this two-line key.
                If _materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then .AddColumn("Fluid" & vbCrLf & "Type", "FluidType")

                .AddColumn("Head" & vbCrLf & "Loss" & vbCrLf & "Circuits", "CircuitHeadlossText")
                .AddColumn("Head" & vbCrLf & "Loss" & vbCrLf & "Total¹", "HeadlossTotalText")
                .AddColumn("Supply" & vbCrLf & "Heat / Cool", "HeatCoolSuppliedTempText")
                .AddColumn("DeltaT" & vbCrLf & "Heat / Cool", "HeatCoolTempDropText")
                .AddColumn("Capacity²" & vbCrLf & "Heat / Cool", "HeatCoolPeakCapacityText")
            End If
            .AddColumn("Manifold" & vbCrLf & "Type", "ManifoldTypeText")
            .AddColumn("Control" & vbCrLf & "Type", "ControlTypeText")
            .AddColumn("#" & vbCrLf & "Actuators", "NumActuatorsText")
            ' The cooling layout adds a length column only. Its marker is ³ because ² is already
            ' used by the capacity column.
            If LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(_materialsListProject) Then
                .AddColumn("S/R" & vbCrLf & "Length³", "SupplyReturnLengthText")
            Else
                .Footnote = "(1) Total Head loss includes manifold and circuit head loss"
            End If

            If ShowCalculations And LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(_materialsListProject) Then
                ' The footnote numbers (1), (2) and (3) match the superscripts on the head loss
                ' total, capacity and S/R length headers.
                .Footnote = "(1) Total Head loss includes manifold, circuits and supply/return piping if specified. (2) Load at maximum capacity. Includes back loss. (3) S/R Length = one way"
            End If
            .VariableWidthColumn = .Columns("Manifold Name")
            .MinimumColumnWidth = 0.1F
            .Columns("Manifold Name").MaximumColumnWidth = 1.3F
            ' This key must match the two-line "Manifold Type" header of the cooling layout, which
            ' differs from the heating one.
            .Columns("Manifold" & vbCrLf & "Type").MaximumColumnWidth = 1.2F
            If _materialsListProject.WaterTemperatures.HasMultipleFluidTypes And .Columns.Contains("Fluid" & vbCrLf & "Type") Then .Columns("Fluid" & vbCrLf & "Type").MaximumColumnWidth = 0.75F

            .Columns("Control" & vbCrLf & "Type").MaximumColumnWidth = 1.0!

        End With

        Return report
    End Function

#End Region

End Class
