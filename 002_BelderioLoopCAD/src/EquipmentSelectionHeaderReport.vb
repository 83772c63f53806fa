' Builds the header of an equipment selection report from a materials-list project and its CAD
' document. The constructor stores both and binds a single-row data source, so the Detail1_Format
' handler runs once and does all the work. That handler fills two item tables, a project summary
' and a heating-load summary, and attaches the generated reports to SubReport1 and SubReport3.
' Snow-melt projects list snow-melt settings, flow and area. Other projects list the load method,
' design location, area per floor plan and a total heating load. When the settings say drawing
' only, most calculated rows are left out.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Reports
Imports Belderio.Units

Public Class EquipmentSelectionHeaderReport

    ''' <summary>
    ''' Set once in the constructor and read by Detail1_Format. The report cannot build its tables
    ''' without them.
    ''' </summary>
    Private _mlp As MaterialsListProject
    Private _proj As CADDocument
    Private _showTubingInformation As Boolean = False
    Private Const spacing As String = "     "

    Public Sub New(mlp As MaterialsListProject, proj As CADDocument)
        InitializeReport()

        _mlp = mlp
        _proj = proj
        ' A one-element array gives the detail band exactly one record, so Detail1_Format fires a
        ' single time and the tables are not repeated.
        Me.DataSource = New String() {""}
    End Sub

    Public Property ShowTubingInformation() As Boolean
        Get
            Return _showTubingInformation
        End Get

        Set(ByVal value As Boolean)
            _showTubingInformation = value
        End Set
    End Property

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format

        Dim projectTable As New ItemTableReport(2, 1.5, 0.2)
        Dim envelopeTable As New ItemTableReport(1.5, 0.5, 0.5)
        Dim heatLossTable As New ItemTableReport(1.5, 0.75, 0.5)

        Dim mlp As MaterialsListProject = _mlp
        Dim proj As CADDocument = _proj

        Dim hps As HeatLoss.HeatlossSummary = proj.GetHeatlossSummary

        ' Snow-melt projects need a wider value column, so this branch overrides the Name, Value
        ' and Units widths before any rows are added.
        If mlp.IsSnowMeltProject Then
            projectTable.Columns.Item("Units").Width = 0.5
            projectTable.Columns.Item("Value").Width = 2
            projectTable.Columns.Item("Name").Width = 1.2

            With projectTable
                ' In drawing-only mode the project table shows just the total area, and the
                ' heat-loss table stays empty.
                If Not _mlp.Settings.DrawingOnly Then
                    For Each itm As ReportItem In _mlp.Settings.SnowMeltReportItems
                        ' Items without a suffix get the "<SPAN>" marker in the units slot. Rows
                        ' with plain text values, such as the fluid type, use the same marker.
                        If itm.Suffix <> String.Empty Then
                            .ReportItems.AddNew(itm.Name, itm.Value.ToString, itm.Suffix)
                        Else
                            .ReportItems.AddNew(itm.Name, itm.Value.ToString, "<SPAN>")
                        End If
                    Next
                    .ReportItems.AddBlankRow()

                    .ReportItems.AddNew("Fluid Type:", mlp.SnowMeltFluidText, "<SPAN>")
                    .ReportItems.AddNew("Total Flowrate:", mlp.ManifoldsAll.SnowmeltManifolds.TotalFlow, LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
                    ' The maximum head loss is listed only when at least one snow-melt manifold
                    ' exists.
                    If mlp.ManifoldsAll.SnowmeltManifolds.Count > 0 Then
                        .ReportItems.AddNew("Max. Head Loss:",
                                     mlp.WaterTemperatures.MaxHeadloss,
                                     LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
                    End If
                    .ReportItems.AddNew("Design Temp. Drop:",
                                        proj.RadiantDesignDefaults.DefaultSnowMeltPanel.Heating_DeltaT,
                                        LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate)
                    .ReportItems.AddNew("Total Area:",
                                 mlp.SnowMeltAreas.TotalArea,
                                 LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
                Else
                    .ReportItems.AddNew("Total Area:",
                                 mlp.SnowMeltAreas.TotalArea,
                                 LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
                End If
            End With

            With heatLossTable
                If Not _mlp.Settings.DrawingOnly Then
                    .ReportItems.AddNew("Total Snow Melt Load:",
                                 mlp.SnowMeltAreas.TotalRadiantLoad,
                                 LoopCADAddOnBase.UnitTemplates.HeatlossTemplate)
                End If
            End With
        Else
            With projectTable
                If Not _mlp.Settings.DrawingOnly Then
                    ' This branch reads the calculator, location and method from the application's
                    ' current document, not from the document passed to the constructor.
                    .ReportItems.AddNew("Load Calculation Method:", LoopCADAddOnBase.GetHeatLossCalculator(Belderio.CAD.Application.App.AW.CurrentDocument).Name, "<SPAN>")
                    ' With a manually entered heat loss there is no design location, so the
                    ' location and outdoor temperature rows are skipped.
                    If Not Belderio.CAD.Application.App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                        .ReportItems.AddNew("Design Location: ", App.AW.CurrentDocument.DesignSettings.DesignLocation.Name &
                                            ", " & Belderio.CAD.Application.App.AW.CurrentDocument.DesignSettings.DesignLocation.ProvState, "<SPAN>")
                        .ReportItems.AddNew("Outdoor Temperature:", Belderio.CAD.Application.App.AW.CurrentDocument.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp,
                                        Belderio.CAD.Application.App.AW.MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
                    End If
                End If

                ' A heading row with an empty value and empty units. The rows that follow are
                ' indented by the five-space constant, one for each floor plan, showing the gross
                ' area of its conditioned rooms.
                .ReportItems.AddNew("Floorplans / Levels:", "", "")
                For Each flrpl As MLFloorPlan In mlp.Floorplans
                    .ReportItems.AddNew(spacing & flrpl.Name,
                                        flrpl.RadiantAreas.ConditionedRoomsAny.TotalGrossArea,
                                        LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
                Next
                ' The total is read from the project's room areas, not summed from the floor-plan
                ' rows above it.
                .ReportItems.AddNew("Total Area:",
                                    mlp.RoomAreas.ConditionedRoomsAny.TotalGrossArea,
                                    LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            End With

            With heatLossTable
                If Not _mlp.Settings.DrawingOnly Then
                    ' Load components start at zero so that the non-Manual J branch can leave the
                    ' duct and humidification terms out.
                    Dim totalSystemHeatLoss As Measure(Of UnitPower) = UnitPower.Zero
                    Dim totalPipeLoad As Measure(Of UnitPower) = UnitPower.Zero
                    Dim infiltrationLoad As Measure(Of UnitPower) = hps.InfiltrationLoss
                    Dim humidificationLoad As Measure(Of UnitPower) = UnitPower.Zero
                    Dim ductLoad As Measure(Of UnitPower) = UnitPower.Zero
                    Dim ventilationLoad As Measure(Of UnitPower) = UnitPower.Zero

                    ' Manual J adds the duct load and the humidity-plus-piping load to the summary
                    ' total. For example, a TotalLoad of 40,000, a humidification load of 2,000
                    ' and a duct load of 3,000 give a Total Heating Load of 45,000.
                    If Belderio.CAD.Application.App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = ManualJ.MethodID Then
                        Dim jbuilding = Belderio.CAD.Application.App.AW.CurrentDocument.JBuilding

                        ductLoad = jbuilding.ZoneLoad.Winter.DuctLoad_Sensible
                        ventilationLoad = jbuilding.ZoneLoad.Winter.Ventilation_Sensible - jbuilding.AllRooms.NonDuctHeatedRooms.ZoneLoad.Winter.Ventilation_Sensible
                        humidificationLoad = jbuilding.ZoneLoad.Winter.Humidity + jbuilding.ZoneLoad.Winter.PipingLoad
                        totalPipeLoad = hps.TotalLoad - hps.RadiantSystemLoss - infiltrationLoad + humidificationLoad + ductLoad
                        totalSystemHeatLoss = hps.TotalLoad + humidificationLoad + ductLoad
                    Else
                        totalPipeLoad = hps.TotalLoad - hps.RadiantSystemLoss - infiltrationLoad
                        totalSystemHeatLoss = hps.TotalLoad
                    End If

                    ' The row appears only for a positive total, so a zero load leaves the
                    ' heat-loss table without rows.
                    If totalSystemHeatLoss > UnitPower.Zero Then .ReportItems.AddNew("Total Heating Load:", totalSystemHeatLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                End If
            End With

        End If

        projectTable.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)
        envelopeTable.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)
        heatLossTable.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)

        ' Each table is turned into a report only after all its rows and its font are set.
        SubReport1.Report = projectTable.GenerateReport
        SubReport3.Report = heatLossTable.GenerateReport

    End Sub

    Private Function TotalTubingLength() As Measure(Of UnitVolume)
        Return _mlp.TotalSystemVolume
    End Function

End Class
