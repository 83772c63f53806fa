' Lays out a circuit-details report with one detail band per manifold, each band holding a
' subreport table of that manifold's circuits. Each constructor gathers manifolds, either all of
' the project's or those of one water temperature supply, sorts them by name and binds the list as
' the data source. ReportStart resets renderCount, and each detail Format takes the manifold at
' renderCount and then advances it, so the counter stays in step with the bound rows. IsCooling
' picks the table builder. ShowCalculations, which is false for drawing-only projects, controls
' the flow, head loss, temperature and load columns.
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports DataDynamics.ActiveReports
Imports Belderio.Reports
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Library

Public Class MLTubingCircuitDetailsReport

    Private Const TitleTextSpacer As Double = 2.0
    Private _project As MaterialsListProject
    ''' <summary>
    ''' This is the index into manifoldList of the next manifold to render. It is reset at report
    ''' start and incremented once per detail Format.
    ''' </summary>
    Private renderCount As Integer
    Private manifoldList As List(Of MLManifold)
    ''' <summary>
    ''' Only the supply-specific constructor sets this flag. It switches the manifold heading from
    ''' the bare name to a name with temperatures, type and circuit count.
    ''' </summary>
    Private mInit As Boolean = False
    ''' <summary>
    ''' When True, each manifold gets the cooling table layout instead of the heating one.
    ''' </summary>
    Public Property IsCooling = False
    Protected ReadOnly Property Project As MaterialsListProject
        Get
            Return _project
        End Get
    End Property


#Region "Constructors"
    ''' <summary>
    ''' Builds the report over every manifold in the project, with the title label left visible and
    ''' the short headings.
    ''' </summary>
    Public Sub New(materialsListProject As MaterialsListProject)

        ' This call is required by the ActiveReports Designer.
        InitializeComponent()
        _project = materialsListProject
        ' Add any initialization after the InitializeComponent() call.
        manifoldList = New List(Of MLManifold)
        ' The manifolds are copied into a separate list so they can be sorted and bound without
        ' reordering the project's own collection.
        For Each manifold In _project.ManifoldsAll()
            manifoldList.Add(manifold)
        Next

        ' sort circuits by number
        SortAlphaNum.SortByAlphaNum(manifoldList, "Name")

        ' Binding the sorted list means the detail band repeats once per manifold. The Format
        ' handler relies on that order when it indexes manifoldList.
        Me.DataSource = manifoldList

    End Sub 'New

    ''' <summary>
    ''' Builds the report for the manifolds of one water temperature supply only. The title label is
    ''' hidden and the detailed headings are turned on.
    ''' </summary>
    Public Sub New(materialsListProject As MaterialsListProject, WaterTempSupply As MLWaterTemperature)

        ' This call is required by the ActiveReports Designer.
        InitializeComponent()
        _project = materialsListProject
        TitleLabel.Visible = False
        mInit = True
        ' Add any initialization after the InitializeComponent() call.
        manifoldList = New List(Of MLManifold)
        For Each manifold In WaterTempSupply.Manifolds
            manifoldList.Add(manifold)
        Next

        ' sort circuits by number
        SortAlphaNum.SortByAlphaNum(manifoldList, "Name")

        Me.DataSource = manifoldList

    End Sub
#End Region

#Region "Report Load"

    Private ReadOnly Property ShowCalculations As Boolean
        Get
            Return Not _project.Settings.DrawingOnly
        End Get
    End Property

    Private Sub MLTubingCircuitDetailsReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        ' The counter must start at zero each time the report runs, or a second run would index
        ' past the first manifold or beyond the end of the list.
        renderCount = 0
    End Sub
#End Region

#Region "Detail Events"
    Private Sub ManifoldCircuitDetails_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManifoldCircuitDetails.Format
        ' Both counts must be non-zero. Otherwise the band is collapsed in the Else branch instead
        ' of indexing an empty list.
        If Project.ManifoldsAll().Count > 0 And _
            manifoldList.Count > 0 Then
            ' For example, with sorted manifolds A, B and C, the first Format uses index 0 (A),
            ' the next uses 1 (B), and so on.
            Dim manifold As MLManifold = manifoldList(renderCount)
            If mInit Then
                Dim supply = ""
                ' Despite its name, this variable holds the heating water temperature text, which
                ' is always shown first in the heading.
                Dim returns = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(manifold.WaterTemperature.Heating_Temperature)
                Dim [type] = manifold.ManifoldSettings.TypeName

                If Not _project.Settings.DrawingOnly Then
                    ' With cooling enabled, the heading reads like "M1 ( heating / cooling, type,
                    ' 4 Circuits )". Without cooling, the cooling temperature and slash are
                    ' dropped.
                    If manifold.WaterTemperature.IsCoolingEnabled Then
                        supply = LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(manifold.WaterTemperature.Cooling_Temperature)
                        ManifoldLabel.Text =
                            manifold.Name & " ( " & returns & " / " & supply & ", " & [type] & ", " & manifold.Circuits.Count.ToString & " Circuits )"
                    Else
                        ManifoldLabel.Text =
                            manifold.Name & " ( " & returns & ", " & [type] & ", " & manifold.Circuits.Count.ToString & " Circuits )"
                    End If

                Else
                    ' Drawing-only projects omit the temperatures, leaving only the type and
                    ' circuit count.
                    ManifoldLabel.Text = manifold.Name & " ( " & [type] & ", " & manifold.Circuits.Count.ToString & " Circuits )"
                End If

            Else
                ManifoldLabel.Text = manifold.Name
            End If

            Dim needle As TableReport
            If IsCooling Then
                needle = GetCoolingCircuitTable(manifold)
            Else
                needle = GetHeatingCircuitTable(manifold)
            End If

            ' The table is sized to the subreport's width, and the heading label is given the same
            ' width so the two line up.
            needle.AutoSizeWidth = Me.ManifoldCircuitDetailsSubReport.Width
            ManifoldLabel.Width = Me.ManifoldCircuitDetailsSubReport.Width
            Me.ManifoldCircuitDetailsSubReport.Report = needle.GenerateReport()

            ' The counter advances only after a manifold is rendered, so the next Format picks the
            ' following manifold.
            renderCount += 1

        Else
            ' A zero height together with hiding keeps the empty band from taking up space.
            ManifoldCircuitDetails.Height = 0
            ManifoldCircuitDetails.Visible = False
        End If

    End Sub

#End Region

#Region "Sub-Report Table Creation"

    ''' <summary>
    ''' Builds the circuit table for heating layout. Which columns appear depends on snow melt,
    ''' ShowCalculations, the project's heating and cooling flags, and whether the circuits have
    ''' valve settings.
    ''' </summary>
    Private Function GetHeatingCircuitTable(manifold As MLManifold) As TableReport
     
        Dim tableReportCircuitsDetails As TableReport = ReportFunctions.FormatTableReport(New TableReport())
        With tableReportCircuitsDetails
            .DataSource = MLReportFunctions.GetMLCircuitSummaryList(manifold)
            .AddColumn("Circuit", "CircuitNumberText", TextAlignment.Left)

            ' Snow melt manifolds serve areas rather than rooms, so the column header changes. The
            ' bound field is the same either way.
            If manifold.IsSnowMelt Then
                .AddColumn("Areas Served", "ServedRoomsText", TextAlignment.Left)
                .Columns("Areas Served").MaximumColumnWidth = 1.5
            Else
                .AddColumn("Rooms Served", "ServedRoomsText", TextAlignment.Left)
                .Columns("Rooms Served").MaximumColumnWidth = 1.5
            End If

            .AddColumn("Total" & vbCrLf & "Length", "TotalLengthText", TextAlignment.Center)
            .AddColumn("Tube" & vbCrLf & "Spacing", "SpacingLabel", TextAlignment.Center)
            .AddColumn("Area" & vbCrLf & "Covered", "AreaCoveredText", TextAlignment.Center)
            .AddColumn("Tubing", "TubingText", TextAlignment.Center)
            .Columns("Tubing").MaximumColumnWidth = 1.5

            If ShowCalculations Then
                .AddColumn("Flowrate", "FlowrateText", TextAlignment.Center)
                .AddColumn("Head" & vbCrLf & "Loss¹", "HeadLossText", TextAlignment.Center)

                ' The project flags choose the temperature drop column: a combined heat/cool
                ' column if cooling is enabled, else heating, else cooling.
                If _project.Settings.IsRadiantCoolingEnabled Then
                    .AddColumn("Temp" & vbCrLf & "Drop² (H/C)", "HeatCoolFullTempDropText", TextAlignment.Center)
                ElseIf _project.Settings.IsRadiantHeatingEnabled Then
                    .AddColumn("Temp" & vbCrLf & "Drop²", "HeatingFullTempDropText", TextAlignment.Center)
                Else
                    .AddColumn("Temp" & vbCrLf & "Drop²", "CoolingFullTempDropText", TextAlignment.Center)
                End If

                ' Snow melt is checked first, so a snow melt manifold always shows the heating
                ' load even when cooling is enabled.
                If manifold.IsSnowMelt Then
                    .AddColumn("Load³", "HeatingTotalLoadText", TextAlignment.Center)
                ElseIf _project.Settings.IsRadiantCoolingEnabled Then
                    .AddColumn("Load³ (H/C)", "HeatCoolTotalLoadText", TextAlignment.Center)
                ElseIf _project.Settings.IsRadiantHeatingEnabled Then
                    .AddColumn("Load³", "HeatingTotalLoadText", TextAlignment.Center)
                Else
                    .AddColumn("Load³", "CoolingTotalLoadText", TextAlignment.Center)
                End If
            End If

            ' The actuator column is left out for snow melt manifolds.
            If Not manifold.IsSnowMelt Then .AddColumn("Actuator", "HasActuatorText", TextAlignment.Center)

            If manifold.Circuits.HasValveSettings Then .AddColumn("Valve" & vbCrLf & "Setting", "ValveSetting", TextAlignment.Center)

            ' A small minimum width lets narrow columns shrink so the many optional columns fit
            ' the subreport width.
            .MinimumColumnWidth = 0.1
            ' The footnote numbers match the superscript markers in the Head Loss, Temp Drop and
            ' Load headers, so it is cleared whenever those columns are absent.
            If ShowCalculations Then
                .Footnote = "(1) Head loss for circuit tubing only. (2) Design Temp Drop (Estimated Actual Drop). " & _
                            "(3) Required load. Includes panel back losses. Does not reflect maximum capacity of the circuit."
            Else
                .Footnote = String.Empty
            End If
        End With
        Return tableReportCircuitsDetails
    End Function
    ''' <summary>
    ''' Builds the cooling-layout table. It adds a Zone column and always uses the "Rooms Served"
    ''' header. Its calculated columns show the actual heat/cool temperature difference and peak
    ''' capacity totals and per-unit values.
    ''' </summary>
    Private Function GetCoolingCircuitTable(manifold As MLManifold) As TableReport

        Dim tableReportCircuitsDetails As TableReport = ReportFunctions.FormatTableReport(New TableReport())
        With tableReportCircuitsDetails
            .DataSource = MLReportFunctions.GetMLCircuitSummaryList(manifold)
            .AddColumn("Circuit", "CircuitNumberText", TextAlignment.Left)
            .AddColumn("Zone", "Zone", TextAlignment.Center)
            .AddColumn("Rooms Served", "ServedRoomsText", TextAlignment.Left)
            .Columns("Rooms Served").MaximumColumnWidth = 1.5

            .AddColumn("Total" & vbCrLf & "Length", "TotalLengthText", TextAlignment.Center)
            .AddColumn("Tube" & vbCrLf & "Spacing", "SpacingLabel", TextAlignment.Center)
            .AddColumn("Area" & vbCrLf & "Covered", "AreaCoveredText", TextAlignment.Center)
            .AddColumn("Tubing", "TubingText", TextAlignment.Center)
            .Columns("Tubing").MaximumColumnWidth = 1.5

            If ShowCalculations Then

                .AddColumn("Flowrate", "FlowrateText", TextAlignment.Center)
                .AddColumn("Head" & vbCrLf & "Loss¹", "HeadLossText", TextAlignment.Center)

                .AddColumn("DeltaT" & vbCrLf & "Heat / Cool", "HeatCoolActualTempDropText", TextAlignment.Center)
                .AddColumn("Capacity²" & vbCrLf & "Heat / Cool", "HeatCoolPeakCapacityText", TextAlignment.Center)
                .AddColumn("Unit Capacity²" & vbCrLf & "Heat / Cool", "HeatCoolPeakCapacityUnitText", TextAlignment.Center)
            End If


            If Not manifold.IsSnowMelt Then .AddColumn("Actuator", "HasActuatorText", TextAlignment.Center)

            If manifold.Circuits.HasValveSettings Then .AddColumn("Valve" & vbCrLf & "Setting", "ValveSetting", TextAlignment.Center)

            .MinimumColumnWidth = 0.1

            If ShowCalculations Then
                ' Here footnote (2) refers to the two capacity columns marked ², not a temperature
                ' drop.
                .Footnote = "(1) Head loss for circuit tubing only. (2) Load at peak capacity. Includes panel back losses."
            Else
                .Footnote = String.Empty
            End If
        End With
        Return tableReportCircuitsDetails
    End Function


#End Region

    ''' <summary>
    ''' The header is collapsed unless both the project has radiant manifolds and the bound list is
    ''' non-empty. Both conditions are evaluated, because the check uses And rather than AndAlso.
    ''' </summary>
    Private Sub TubingCircuitDetailsGroupHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles TubingCircuitDetailsGroupHeader.Format
        If Not (_project.ManifoldsAll().RadiantManifolds().Count > 0 And _
                manifoldList.Count > 0) Then
            ' collapse empty page
            TubingCircuitDetailsGroupHeader.Height = 0
            TubingCircuitDetailsGroupHeader.Visible = False
        End If
    End Sub

End Class
