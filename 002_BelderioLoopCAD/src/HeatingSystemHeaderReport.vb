' Builds the header section of a heating or snow melt system report from a CAD document, showing
' design settings, areas, tubing totals and heating loads. The constructor stores the document,
' and the detail band's Format handler does all the work. That handler builds a materials project
' from the document and sets the visibility of two warning labels. It then fills three item tables
' along either a snow melt path or a building heat loss path, and assigns each generated table to
' its own sub-report. ShowTubingInformation must be set before the report formats, because it
' decides whether the second table is produced and where the third sub-report sits.
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.Reports
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units
Public Class HeatingSystemHeaderReport


    ''' <summary>
    ''' Document given to the constructor; every value shown in the tables is read from it or from
    ''' the materials project built from it.
    ''' </summary>
    Private _caddoc As CADDocument
    ''' <summary>
    ''' Five-space prefix that indents detail rows under a heading row, such as tube types under
    ''' "Total Tubing Lengths:" or floorplan names under "Floorplans / Levels:".
    ''' </summary>
    Private Const Space5 As String = "     "

    Public Sub New(project As CADDocument)
        ' This call is required by the designer.
        InitializeComponent()

        _caddoc = project


        ' A one-element data source gives the report a single record, so the detail band, and
        ' therefore Detail1_Format, is processed for one row.
        Me.DataSource = {""}

    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Defaults to False, which leaves the tubing table empty and unassigned and shifts the load
    ''' table into its place.
    ''' </summary>
    Private _showTubingInformation As Boolean = False
    Public Property ShowTubingInformation As Boolean
        Get
            Return _showTubingInformation
        End Get
        Set(value As Boolean)
            _showTubingInformation = value
        End Set
    End Property

    Private Sub Detail1_Format(sender As Object, e As EventArgs) Handles Detail1.Format
        ' The materials project is rebuilt on every format pass; it supplies tubing summaries,
        ' circuit and manifold counts, fluid text and volumes for both branches below.
        Dim _materialsListProject As MaterialsListProject = Materials.MaterialsProjectCreator.CreateMaterialsProject(_caddoc, LoopCADAddOnBase.RadiantProvider)

        Dim SuppWarningText As String = ReportFunctions.ShowSupplementalWarningText(_caddoc)
        ' The supplemental label is shown only when the warning text is non-empty, and its text is
        ' set only in that case.
        If SuppWarningText <> String.Empty Then
            lblSupplemental.Visible = True
            lblSupplemental.Text = SuppWarningText
        Else
            lblSupplemental.Visible = False
        End If

        'MATERIALS LIST REPORT
        If _caddoc.DocumentType = DocumentType.MaterialsList Then
            ' Materials list documents evaluate the back-loss check through the materials project;
            ' every other document type evaluates it directly on the document.
            If MLReportFunctions.ShowBacklossCheckWarning(_materialsListProject) Then
                lblBacklossCheck.Visible = True
            Else
                lblBacklossCheck.Visible = False
            End If
        Else
            If ReportFunctions.ShowBacklossCheckWarning(_caddoc) Then
                lblBacklossCheck.Visible = True
            Else
                lblBacklossCheck.Visible = False
            End If
        End If

        ' Three independent tables: design information, tubing summary and loads, each built with
        ' its own numeric layout arguments.
        Dim _itemTable1 As New ItemTableReport(2, 1.5, 0.2)
        Dim _itemTable2 As New ItemTableReport(1.5, 0.5, 0.5)
        Dim _itemTable3 As New ItemTableReport(1.5, 0.75, 0.5)

        ' Building-wide heat loss summary, used for total area in both branches and for every load
        ' component in the building branch.
        Dim ttip As HeatlossSummary = _caddoc.GetHeatlossSummary


        ' The snow melt branch replaces the building heat loss content with snow melt load, flow
        ' and area rows.
        If (_caddoc.RadiantDesignDefaults.IsSnowMeltProject) Then
            'Name "Units" is used as a reference because Name "Value" can be replaced with User Defined Fields
            _itemTable1.Columns("Units").Width = 0.5
            ' Columns are looked up by name, so this width change holds even when the "Value"
            ' column has been replaced.
            _itemTable1.Columns("Value").Width = 2.1

            With _itemTable1
                'Snowmelt info

                If Not _caddoc.DesignSettings.DrawingOnly Then

                    If _caddoc.RadiantDesignDefaults.IsSnowmeltManualLoad Then
                        .ReportItems.AddNew("Load Calculation Method:", "Manual", "")
                    Else
                        ' In the ASHRAE case the design location is shown as snow melt location
                        ' name and state joined by a comma.
                        .ReportItems.AddNew("Load Calculation Method:", "ASHRAE", "<SPAN>")
                        .ReportItems.AddNew("Design Location: ", _caddoc.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation.Name & ", " &
                                                               _caddoc.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation.State, "<SPAN>")
                    End If

                    ' Both cases show the same snow melt fluid text and differ only in the third
                    ' argument passed for the row.
                    If _materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
                        .ReportItems.AddNew("Fluid Type:", _materialsListProject.SnowMeltFluidText, "")
                    Else
                        .ReportItems.AddNew("Fluid Type:", _materialsListProject.SnowMeltFluidText, "<SPAN>")

                    End If

                    ' Materials list documents take total flow from all project circuits and show
                    ' no head loss row; other documents take flow from the snow melt manifolds and
                    ' add the maximum head loss of the water temperature supplies.
                    If _caddoc.DocumentType = DocumentType.MaterialsList Then
                        'get data from project
                        .ReportItems.AddNew("Total Flowrate:", _materialsListProject.CircuitsAll.TotalFlow, MeasureInputTemplates.CircuitFlowTemplate)
                    Else
                        .ReportItems.AddNew("Total Flowrate:", _caddoc.RadiantHeatingSystem.SnowMeltManifolds.TotalFlowrate, MeasureInputTemplates.CircuitFlowTemplate)
                        .ReportItems.AddNew("Max. Head Loss:", _caddoc.RadiantHeatingSystem.WaterTempSupplies.MaxHeadloss, MeasureInputTemplates.PressureTemplate)
                    End If

                    .ReportItems.AddNew("Design Temp. Drop:", _caddoc.RadiantDesignDefaults.DefaultSnowMeltPanel.Heating_DeltaT, UnitTemplates.TemperatureDiffTemplate)

                    'Total SF
                    If _caddoc.DocumentType = DocumentType.PlanDocument Then
                        .ReportItems.AddNew("Total Area:", _caddoc.RadiantHeatingSystem.HeatedArea, MeasureInputTemplates.RoomAreaInputTemplate)
                    Else
                        .ReportItems.AddNew("Total Area:", ttip.Area, MeasureInputTemplates.RoomAreaInputTemplate)
                    End If


                Else
                    'Total SF
                    .ReportItems.AddNew("Total Area:", _caddoc.RadiantHeatingSystem.HeatedArea, MeasureInputTemplates.RoomAreaInputTemplate)

                End If

            End With


            If _showTubingInformation Then
                'tubing summary
                With _itemTable2

                    ' Heading row; the following rows list one indented length per tube type.
                    .ReportItems.AddNew("Total Tubing Lengths: ", "<SPAN>", "<SPAN>")

                    'Tubing lengths
                    Dim summary As CircuitTubeTypeSummaryCollection =
                        _materialsListProject.TubingSummary_AllProjectTubing_PipeNetwork_TextSR_Rooms_SnowMelt
                    If summary.Count > 0 Then
                        For Each amount As CircuitTubeTypeSummary In summary
                            ' A summary entry with no tube type is labelled "Unspecified type"
                            ' instead of reading Text from a null reference.
                            If amount.TubeType Is Nothing Then
                                .ReportItems.AddNew(Space5 & "Unspecified type", amount.TotalLength, MeasureInputTemplates.CircuitLengthTemplate)
                            Else
                                .ReportItems.AddNew(Space5 & amount.TubeType.Text, amount.TotalLength, MeasureInputTemplates.CircuitLengthTemplate)
                            End If
                        Next
                    Else
                        ' An empty summary still produces one row, so the heading is never left
                        ' without content.
                        .ReportItems.AddNew(Space5 & "No circuits", "<SPAN>", "<SPAN>")
                    End If
                    .ReportItems.AddBlankRow(1)
                    .ReportItems.AddNew("Total Circuits:", _materialsListProject.CircuitsAll.Count, String.Empty)
                    .ReportItems.AddNew("Total Manifolds:", _materialsListProject.ManifoldsAll.Count, String.Empty)
                    .ReportItems.AddBlankRow()

                    ' Volume comes from the materials project's total system volume.
                    Dim totalTubingVolume_all As Measure(Of UnitVolume) = TotalTubingVolume(_caddoc, _materialsListProject)

                    .ReportItems.AddNew("Total Tubing Volume:", totalTubingVolume_all, MeasureInputTemplates.CircuitVolumeTemplate)
                    ' The glycol row is added only for a positive glycol volume, so water-only
                    ' systems omit it.
                    If _materialsListProject.TotalGlycolVolume > UnitVolume.Zero Then
                        Dim glycolVol As Measure(Of UnitVolume) = _materialsListProject.TotalGlycolVolume

                        If _materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
                            .ReportItems.AddNew("Glycol Volume:", glycolVol, MeasureInputTemplates.CircuitVolumeTemplate)
                        Else
                            .ReportItems.AddNew("Glycol Volume:", glycolVol, MeasureInputTemplates.CircuitVolumeTemplate)
                        End If
                    End If


                End With
            End If

            'Total radiant load
            With _itemTable3
                ' On plan documents the snow melt load appears only when the design is not
                ' drawing-only; other document types always show the total radiant load of all
                ' quick design panels.
                If _caddoc.DocumentType = DocumentType.PlanDocument Then
                    If _caddoc.DesignSettings.DrawingOnly = False Then
                        .ReportItems.AddNew("Total Snow Melt Load:", _caddoc.RadiantHeatingSystem.TotalSnowMeltLoad, UnitTemplates.HeatlossTemplate)
                    End If
                Else
                    .ReportItems.AddNew("Total Snow Melt Load:", _caddoc.AllQuickDesignPanels.TotalRadiantLoad, UnitTemplates.HeatlossTemplate)
                End If
            End With

        Else 'PlanDocument

            With _itemTable1
                If Not _caddoc.DesignSettings.DrawingOnly Then

                    ' Building branch: the method name is resolved from the document's heat loss
                    ' method.
                    .ReportItems.AddNew("Load Calculation Method:", LoopCADAddOnBase.GetMethodByID(_caddoc).Name, "<SPAN>")

                    ' Location and outdoor design temperature apply only to calculated heat loss,
                    ' so manual heat loss projects show only the method row.
                    If Not _caddoc.DesignSettings.IsManualHeatloss() Then

                        .ReportItems.AddNew("Design Location: ", _caddoc.DesignSettings.DesignLocation.Name & ", " & _caddoc.DesignSettings.DesignLocation.ProvState, "<SPAN>")
                        .ReportItems.AddNew("Outdoor Temperature:", _caddoc.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp, Belderio.CAD.Application.App.AW.MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
                    End If

                End If

                'Levels
                .ReportItems.AddNew("Floorplans / Levels:", "", "")

                ' One indented row per floorplan with its own summary area, followed by the
                ' building total taken from the document-wide summary.
                For Each fp In _caddoc.Floorplans
                    .ReportItems.AddNew(HeatingSystemHeaderReport.Space5 & fp.Name, fp.GetHeatlossSummary.Area, MeasureInputTemplates.RoomAreaInputTemplate)
                Next

                .ReportItems.AddNew("Total Area:", ttip.Area, MeasureInputTemplates.RoomAreaInputTemplate)


            End With

            If _showTubingInformation Then
                'tubing summary

                With _itemTable2

                    .ReportItems.AddNew("Total Tubing Lengths: ", "<SPAN>", "<SPAN>")


                    'Tubing lengths
                    Dim summary As CircuitTubeTypeSummaryCollection =
                        _materialsListProject.TubingSummary_AllProjectTubing_PipeNetwork_TextSR_Rooms_SnowMelt
                    If summary.Count > 0 Then
                        For Each amount As CircuitTubeTypeSummary In summary
                            If amount.TubeType Is Nothing Then
                                .ReportItems.AddNew(Space5 & "Unspecified type", amount.TotalLength, MeasureInputTemplates.CircuitLengthTemplate)
                            Else
                                .ReportItems.AddNew(Space5 & amount.TubeType.Text, amount.TotalLength, MeasureInputTemplates.CircuitLengthTemplate)
                            End If
                        Next
                    Else
                        .ReportItems.AddNew(Space5 & "No circuits", "<SPAN>", "<SPAN>")

                    End If

                    .ReportItems.AddBlankRow(1)

                    .ReportItems.AddNew("Total RH Circuits:", _materialsListProject.CircuitsAll.Count, String.Empty)
                    .ReportItems.AddNew("Total Manifolds:", _materialsListProject.ManifoldsAll.Count, String.Empty)
                    ' Zones are counted from the active zones only and passed as text, unlike the
                    ' circuit and manifold counts.
                    .ReportItems.AddNew("Total Zones:", _caddoc.Zones.ActiveZones.Count.ToString, String.Empty)
                    .ReportItems.AddBlankRow()

                    'fluid text
                    If _materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
                        .ReportItems.AddNew("Fluid Type:", _materialsListProject.HeatingFluidText, "")
                    Else
                        .ReportItems.AddNew("Fluid Type:", _materialsListProject.HeatingFluidText, "<SPAN>")
                    End If


                    Dim totalTubingVolume_all As Measure(Of UnitVolume) = TotalTubingVolume(_caddoc, _materialsListProject)
                    .ReportItems.AddNew("Total Tubing Volume:", totalTubingVolume_all, MeasureInputTemplates.CircuitVolumeTemplate)
                    If _materialsListProject.TotalGlycolVolume > UnitVolume.Zero Then
                        Dim glycolVol As Measure(Of UnitVolume) = _materialsListProject.TotalGlycolVolume

                        If _materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
                            .ReportItems.AddNew("Glycol Volume:", glycolVol, MeasureInputTemplates.CircuitVolumeTemplate)
                        Else
                            .ReportItems.AddNew("Glycol Volume:", glycolVol, MeasureInputTemplates.CircuitVolumeTemplate)
                        End If
                    End If
                End With
            End If

            With _itemTable3

                If Not _caddoc.DesignSettings.DrawingOnly Then

                    ' All extra loads start at zero, so outside Manual J the humidity, duct and
                    ' central ventilation rows stay suppressed by their positive-value checks.
                    Dim compLoss As Measure(Of UnitPower) = UnitPower.Zero
                    Dim totLoad As Measure(Of UnitPower) = UnitPower.Zero
                    Dim infVentLoss As Measure(Of UnitPower) = ttip.InfiltrationLoss
                    Dim humPipe As Measure(Of UnitPower) = UnitPower.Zero
                    Dim ductLoss As Measure(Of UnitPower) = UnitPower.Zero
                    Dim centralVentLoad As Measure(Of UnitPower) = UnitPower.Zero

                    If _caddoc.DesignSettings.HeatlossMethodID = ManualJ.MethodID Then

                        Dim jbuilding As JBuilding = _caddoc.JBuilding

                        ductLoss = jbuilding.ZoneLoad.Winter.DuctLoad_Sensible
                        ' Central ventilation is the building's sensible ventilation minus the
                        ' part carried by rooms not heated by ducts.
                        centralVentLoad = jbuilding.ZoneLoad.Winter.Ventilation_Sensible - jbuilding.AllRooms.NonDuctHeatedRooms.ZoneLoad.Winter.Ventilation_Sensible
                        humPipe = jbuilding.ZoneLoad.Winter.Humidity + jbuilding.ZoneLoad.Winter.PipingLoad

                        ' Example: TotalLoad 50000, RadiantSystemLoss 5000, InfiltrationLoss
                        ' 10000, humPipe 2000 and ductLoss 3000 give compLoss 50000 - 5000 - 10000
                        ' + 2000 + 3000 = 40000 and totLoad 55000; outside Manual J the same
                        ' summary gives 35000 and 50000.
                        compLoss = ttip.TotalLoad - ttip.RadiantSystemLoss - ttip.InfiltrationLoss + humPipe + ductLoss

                        totLoad = ttip.TotalLoad + humPipe + ductLoss

                    Else
                        compLoss = ttip.TotalLoad - ttip.RadiantSystemLoss - ttip.InfiltrationLoss
                        totLoad = ttip.TotalLoad
                    End If


                    ' Every load row is added only when its value is above zero, so zero or
                    ' negative components produce no row.
                    If compLoss > UnitPower.Zero Then .ReportItems.AddNew("Component Losses:", compLoss, MeasureInputTemplates.HeatLossTemplate)

                    ' Infiltration and ventilation are shown only for calculated heat loss, even
                    ' when the summary holds a positive value.
                    If Not _caddoc.DesignSettings.IsManualHeatloss AndAlso infVentLoss > UnitPower.Zero Then
                        .ReportItems.AddNew("Infiltration/Ventilation:", infVentLoss, MeasureInputTemplates.HeatLossTemplate)
                    End If

                    If ttip.RadiantSystemLoss > UnitPower.Zero Then .ReportItems.AddNew("Radiant Back Losses:", ttip.RadiantSystemLoss, MeasureInputTemplates.HeatLossTemplate)
                    If totLoad > UnitPower.Zero Then .ReportItems.AddNew("Total Heating Load:", totLoad, MeasureInputTemplates.HeatLossTemplate)

                    ' The blank row separates the loss breakdown above from the split of the load
                    ' by emitter type below; back losses and the total appear in both halves.
                    .ReportItems.AddBlankRow()

                    If ttip.RadiantHeatingLoadIntoRoom > UnitPower.Zero Then .ReportItems.AddNew("Radiant Heating:", ttip.RadiantHeatingLoadIntoRoom, MeasureInputTemplates.HeatLossTemplate)
                    If ttip.RadiantSystemLoss > UnitPower.Zero Then .ReportItems.AddNew("Radiant Back Losses:", ttip.RadiantSystemLoss, MeasureInputTemplates.HeatLossTemplate)
                    If ttip.BaseBoardLoad > UnitPower.Zero Then .ReportItems.AddNew("Baseboard:", ttip.BaseBoardLoad, MeasureInputTemplates.HeatLossTemplate)
                    If ttip.ForcedAirLoad > UnitPower.Zero Then .ReportItems.AddNew("Forced Air:", ttip.ForcedAirLoad, MeasureInputTemplates.HeatLossTemplate)
                    If ttip.OtherLoad > UnitPower.Zero Then .ReportItems.AddNew("Other:", ttip.OtherLoad, MeasureInputTemplates.HeatLossTemplate)

                    If humPipe > UnitPower.Zero Then .ReportItems.AddNew("Humidity & Piping Losses:", humPipe, MeasureInputTemplates.HeatLossTemplate)
                    If ductLoss > UnitPower.Zero Then .ReportItems.AddNew("Duct Losses:", ductLoss, MeasureInputTemplates.HeatLossTemplate)
                    If centralVentLoad > UnitPower.Zero Then .ReportItems.AddNew("Central Ventilation Load:", centralVentLoad, MeasureInputTemplates.HeatLossTemplate)

                    If totLoad > UnitPower.Zero Then .ReportItems.AddNew("Total Heating Load:", totLoad, MeasureInputTemplates.HeatLossTemplate)

                End If
            End With

        End If


        ' Fonts are applied after the rows are filled, and each table gets its own Font instance.
        _itemTable1.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)
        _itemTable2.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)
        _itemTable3.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)

        'Provide sub reports with the item table reports.
        SubReport1.Report = _itemTable1.GenerateReport()
        ' Table 2 is filled only when tubing information is on, and it is generated under the same
        ' condition.
        If Me.ShowTubingInformation Then
            SubReport2.Report = _itemTable2.GenerateReport()
        End If
        SubReport3.Report = _itemTable3.GenerateReport()

        ' Positioning runs after the sub-reports are assigned so the layout matches which tables
        ' were produced.
        SetSubReportPosition()
    End Sub


    ''' <summary>
    ''' Returns the materials project's total system volume; the document argument does not affect
    ''' the result.
    ''' </summary>
    Private Function TotalTubingVolume(caddocument As CADDocument, materialsListProject As MaterialsListProject) As Measure(Of UnitVolume)
        Return materialsListProject.TotalSystemVolume
    End Function

    ''' <summary>
    ''' Neatens up report if other tables are missing. 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSubReportPosition()
        ' With the tubing table hidden, the load sub-report moves to the tubing sub-report's left
        ' edge so no empty gap remains between tables.
        If Not Me.ShowTubingInformation Then
            'Set left of 3 to be left of 2. 
            SubReport3.Left = SubReport2.Left
        End If
    End Sub


End Class
