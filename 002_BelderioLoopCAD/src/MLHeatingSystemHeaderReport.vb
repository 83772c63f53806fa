' Builds the header section of a heating materials-list report. It fills up to four item tables
' from the materials list project, the CAD document and the application's current document, then
' hands the generated tables to three subreports. All of the work happens in Detail1_Format, which
' runs when the detail band is laid out. Snow melt projects and other projects take separate paths
' for the first three tables. ShowTubingInformation and ShowRadiantCoolingInformation are read
' only during that event, so callers must set them before the report runs.
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units
Imports Belderio.Reports

Public Class MLHeatingSystemHeaderReport


    ''' <summary>
    ''' Source of areas, floorplans, tubing summaries, circuit, manifold and zone counts, fluid text
    ''' and radiant loads for every table; set once in the constructor.
    ''' </summary>
    Private materialsListProject As MLFramework.MaterialsListProject
    ''' <summary>
    ''' Supplies the heat loss summary, the supplemental warning text, the snow melt panel defaults
    ''' and the cooling-enabled flag.
    ''' </summary>
    Private caddocument As CAD.Document.CADDocument
    ''' <summary>
    ''' Both display flags default to False. They are read only inside Detail1_Format and
    ''' SuppOutTempTableReports, so changing them after the band has formatted has no effect on the
    ''' output.
    ''' </summary>
    Private _ShowTubingInformation As Boolean = False
    Private _ShowRadiantCoolingInformation As Boolean = False
    ''' <summary>
    ''' Five spaces used to indent child rows (floorplan names, tube types) under their heading
    ''' rows; the "Unspecified type" and "No circuits" literals carry the same five spaces written
    ''' out.
    ''' </summary>
    Private Const TabCharacters As String = "     "

    ''' <summary>
    ''' Stores both sources without checking them; Detail1_Format dereferences both, so neither may
    ''' be Nothing.
    ''' </summary>
    Sub New(ByVal mlp As MLFramework.MaterialsListProject, ByVal proj As CAD.Document.CADDocument)

        ' This call is required by the designer.
        InitializeComponent()


        Me.materialsListProject = mlp
        Me.caddocument = proj
        ' A one-element data source gives the report a single record, so the detail band, and with
        ' it Detail1_Format, is laid out once.
        Me.DataSource = New String() {""}
    End Sub

    Public Property ShowRadiantCoolingInformation() As Boolean
        Get
            Return _ShowRadiantCoolingInformation
        End Get
        Set(ByVal value As Boolean)
            _ShowRadiantCoolingInformation = value
        End Set
    End Property

    ''' <summary>
    ''' When True, the tubing table takes SubReport2 and the load table moves to SubReport3; when
    ''' False, the load table takes SubReport2 and the cooling/heating totals table may take
    ''' SubReport3.
    ''' </summary>
    Public Property ShowTubingInformation() As Boolean
        Get
            Return _ShowTubingInformation
        End Get
        Set(ByVal value As Boolean)
            _ShowTubingInformation = value
        End Set
    End Property


    ''' <summary>
    ''' Sets the two warning labels, builds all four tables in full, and only at the end decides
    ''' which of them are generated and assigned to the subreports.
    ''' </summary>
    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Dim supplementalWarningText As String
        ' An empty result means there is no warning, and the label is hidden rather than shown
        ' blank.
        supplementalWarningText = ReportFunctions.ShowSupplementalWarningText(Me.caddocument)
        If supplementalWarningText <> String.Empty Then
            Me.lblSupplemental.Visible = True
            Me.lblSupplemental.Text = supplementalWarningText
        Else
            Me.lblSupplemental.Visible = False
        End If

        If MLReportFunctions.ShowBacklossCheckWarning(materialsListProject) Then
            Me.lblBacklossCheck.Visible = True
        Else
            Me.lblBacklossCheck.Visible = False
        End If

        ' Table 1 holds project, location and area rows, table 2 tubing rows, table 3 the load
        ' breakdown, and table 4 radiant and cooling totals. Tables 2 to 4 share one set of
        ' constructor arguments, while table 1 gets its own.
        Dim headerTable1 As New ItemTableReport(2, 1.5, 0.2)

        Dim headerTable2 As New ItemTableReport(1.5, 0.75, 0.5)
        Dim headerTable3 As New ItemTableReport(1.5, 0.75, 0.5)
        Dim headerTable4 As New ItemTableReport(1.5, 0.75, 0.5)

        ' Fetched before the branch, but only the non-snow-melt load table reads it.
        Dim hloss As HeatLoss.HeatlossSummary = caddocument.GetHeatlossSummary

        If materialsListProject.IsSnowMeltProject Then
            ' The columns are looked up by name, so "Units", "Value" and "Name" must match the
            ' column names ItemTableReport creates; these widths apply only to snow melt projects.
            headerTable1.Columns("Units").Width = 0.5
            headerTable1.Columns("Value").Width = 2
            headerTable1.Columns("Name").Width = 1.2

            With headerTable1
                ' A drawing-only project gets just the total area row; every calculated row is
                ' skipped.
                If materialsListProject.Settings.DrawingOnly = False Then
                    For Each reportItem In materialsListProject.Settings.SnowMeltReportItems
                        ' When a report item has no suffix, the "<SPAN>" token goes in the units
                        ' column instead; the same token is used wherever a row in this method has
                        ' no unit text.
                        If reportItem.Suffix <> String.Empty Then
                            .ReportItems.AddNew(reportItem.Name, reportItem.Value.ToString, reportItem.Suffix)
                        Else
                            .ReportItems.AddNew(reportItem.Name, reportItem.Value.ToString, "<SPAN>")
                        End If
                    Next

                    .ReportItems.AddBlankRow()


                    ' With more than one fluid type, the label gets an asterisk and an empty units
                    ' cell instead of the "<SPAN>" token.
                    If materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
                        .ReportItems.AddNew("Fluid Type*:", materialsListProject.SnowMeltFluidText, "")
                    Else
                        .ReportItems.AddNew("Fluid Type:", materialsListProject.SnowMeltFluidText, "<SPAN>")
                    End If

                    .ReportItems.AddNew("Total Flowrate:", materialsListProject.ManifoldsAll.SnowmeltManifolds.TotalFlow, LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate)
                    ' Max head loss is listed only when at least one snow melt manifold exists;
                    ' total flow is always listed.
                    If materialsListProject.ManifoldsAll.SnowmeltManifolds.Count > 0 Then
                        .ReportItems.AddNew("Max. Head Loss:", materialsListProject.WaterTemperatures.MaxHeadloss, LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate)
                    End If

                    ' The temperature drop comes from the document-wide snow melt panel default,
                    ' not from individual areas.
                    .ReportItems.AddNew("Design Temp. Drop:", caddocument.RadiantDesignDefaults.DefaultSnowMeltPanel.Heating_DeltaT, LoopCADAddOnBase.UnitTemplates.TemperatureDiffTemplate)
                    .ReportItems.AddNew("Total Area:", materialsListProject.SnowMeltAreas.TotalArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
                Else
                    .ReportItems.AddNew("Total Area:", materialsListProject.SnowMeltAreas.TotalArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
                End If
            End With

            With headerTable2
                ' When tubing information is off, table 2 stays empty, and the assignment at the
                ' end never generates it.
                If Me.ShowTubingInformation Then
                    .ReportItems.AddNew("Total Circuit Lengths: ", "<SPAN>", "<SPAN>")
                    ' One row per tube type. A summary with no TubeType is labelled "Unspecified
                    ' type", and an empty list produces a single "No circuits" row.
                    Dim tubingSummaryList = materialsListProject.TubingSummary_AllProjectTubing_PipeNetwork_TextSR_Rooms_SnowMelt
                    If tubingSummaryList.Count > 0 Then
                        For Each tubingSummary In tubingSummaryList
                            If tubingSummary.TubeType Is Nothing Then
                                .ReportItems.AddNew("     Unspecified type", tubingSummary.TotalLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
                            Else
                                .ReportItems.AddNew(TabCharacters & tubingSummary.TubeType.Text, tubingSummary.TotalLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
                            End If
                        Next
                    Else
                        .ReportItems.AddNew("     No circuits", "<SPAN>", "<SPAN>")
                    End If


                    .ReportItems.AddBlankRow()
                    .ReportItems.AddNew("Total Circuits:", materialsListProject.CircuitsAll.Count, String.Empty)
                    .ReportItems.AddNew("Total Manifolds:", materialsListProject.ManifoldsAll.Count, String.Empty)

                    .ReportItems.AddBlankRow()
                    ' Tubing volume is the project's total system volume, read through
                    ' getTubingVolume.
                    Dim tubingVolume As Measure(Of UnitVolume) = getTubingVolume()
                    .ReportItems.AddNew("Total Tubing Volume:", tubingVolume, LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate)
                    ' The glycol row appears only when some glycol volume exists; a zero volume
                    ' leaves it out.
                    If materialsListProject.TotalGlycolVolume > UnitVolume.Zero Then
                        Dim glycolVolume As Measure(Of UnitVolume) = materialsListProject.TotalGlycolVolume
                        If materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
                            .ReportItems.AddNew("Glycol Volume:", glycolVolume, LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate)
                        Else
                            .ReportItems.AddNew("Glycol Volume:", glycolVolume, LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate)
                        End If

                    End If

                End If
            End With

            ' For snow melt, the load table holds only the total snow melt load, and it stays
            ' empty for drawing-only projects.
            With headerTable3
                If materialsListProject.Settings.DrawingOnly = False Then
                    .ReportItems.AddNew("Total Snow Melt Load:", materialsListProject.SnowMeltAreas.TotalRadiantLoad, LoopCADAddOnBase.UnitTemplates.HeatlossTemplate)
                End If
            End With


        Else

            ' This branch reads design settings from the application's current document rather
            ' than the caddocument field.
            With headerTable1
                If materialsListProject.Settings.DrawingOnly = False Then
                    .ReportItems.AddNew("Load Calculation Method:", LoopCADAddOnBase.getHeatLossMethod(CAD.Application.App.AW.CurrentDocument).Name, "<SPAN>")
                    ' Design location and outdoor temperature are listed only for calculated heat
                    ' loss; a manual heat loss has neither row.
                    If Not CAD.Application.App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                        .ReportItems.AddNew("Design Location: ", CAD.Application.App.AW.CurrentDocument.DesignSettings.DesignLocation.Name & ", " & CAD.Application.App.AW.CurrentDocument.DesignSettings.DesignLocation.ProvState, "<SPAN>")
                        .ReportItems.AddNew("Outdoor Temperature:", CAD.Application.App.AW.CurrentDocument.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp, CAD.Application.App.AW.MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
                    End If
                End If
                ' A heading row with empty value and units, followed by one indented row of
                ' conditioned gross area per floorplan, then the project total.
                .ReportItems.AddNew("Floorplans / Levels:", "", "")

                For Each fp In materialsListProject.Floorplans
                    .ReportItems.AddNew(TabCharacters & fp.Name, fp.RadiantAreas.ConditionedRoomsAny.TotalGrossArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
                Next

                .ReportItems.AddNew("Total Area:", materialsListProject.RoomAreas.ConditionedRoomsAny.TotalGrossArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            End With

            With headerTable2
                If Me.ShowTubingInformation Then
                    .ReportItems.AddNew("Total Circuit Lengths: ", "<SPAN>", "<SPAN>")
                    Dim tubingSummaryList = materialsListProject.TubingSummary_AllProjectTubing_PipeNetwork_TextSR_Rooms_SnowMelt
                    If tubingSummaryList.Count > 0 Then
                        For Each tubingSummary In tubingSummaryList
                            If tubingSummary.TubeType Is Nothing Then
                                .ReportItems.AddNew("     Unspecified type", tubingSummary.TotalLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
                            Else
                                .ReportItems.AddNew(TabCharacters & tubingSummary.TubeType.Text, tubingSummary.TotalLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
                            End If
                        Next
                    Else
                        .ReportItems.AddNew("     No circuits", "<SPAN>", "<SPAN>")
                    End If


                    .ReportItems.AddBlankRow()
                    ' The zone count is passed as text, while the circuit and manifold counts are
                    ' passed as numbers.
                    .ReportItems.AddNew("Total RH Circuits:", materialsListProject.CircuitsAll.Count, String.Empty)
                    .ReportItems.AddNew("Total Manifolds:", materialsListProject.ManifoldsAll.Count, String.Empty)
                    .ReportItems.AddNew("Total Zones:", materialsListProject.Zones.Count.ToString, String.Empty)


                    .ReportItems.AddBlankRow()

                    If materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
                        .ReportItems.AddNew("Fluid Type*:", materialsListProject.HeatingFluidText, "")
                    Else
                        .ReportItems.AddNew("Fluid Type:", materialsListProject.HeatingFluidText, "<SPAN>")
                    End If

                    Dim tubingVolume As Measure(Of UnitVolume) = getTubingVolume()
                    .ReportItems.AddNew("Total Tubing Volume:", tubingVolume, LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate)
                    If materialsListProject.TotalGlycolVolume > UnitVolume.Zero Then
                        Dim glycolVolume As Measure(Of UnitVolume) = materialsListProject.TotalGlycolVolume
                        If materialsListProject.WaterTemperatures.HasMultipleFluidTypes Then
                            .ReportItems.AddNew("Glycol Volume:", glycolVolume, LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate)
                        Else
                            .ReportItems.AddNew("Glycol Volume:", glycolVolume, LoopCADAddOnBase.MeasureInputTemplates.CircuitVolumeTemplate)
                        End If

                    End If

                    ' Surface temperature needs a calculated project with at least one radiant
                    ' heating area, and both the Max and Min bounds must be set before RangeText
                    ' is called.
                    If materialsListProject.Settings.DrawingOnly = False And materialsListProject.RoomAreas.HeatedRooms.RadiantHeatingAreas.Count > 0 Then
                        If materialsListProject.RoomAreas.SurfaceTemp.Max IsNot Nothing And materialsListProject.RoomAreas.SurfaceTemp.Min IsNot Nothing Then
                            .ReportItems.AddNew("Surface Temperature:", materialsListProject.RoomAreas.SurfaceTemp.RangeText(LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate), LoopCADAddOnBase.MeasureInputTemplates.SurfaceTemperatureTemplate.Unit.Symbol.ToString)
                        End If
                    End If

                End If
            End With

            ' The load table lists losses by source, then a blank row, then loads by delivery
            ' system. Each list ends with the same total heating load.
            With headerTable3
                If materialsListProject.Settings.DrawingOnly = False Then
                    Dim tempTotalHeadroom As Measure(Of UnitPower)
                    Dim tempDbHeatingHeadRoom As Measure(Of UnitPower)
                    Dim tempInfilHeadRoom As Measure(Of UnitPower)
                    Dim tempOtherHeadroom As Measure(Of UnitPower)
                    Dim tempDuctLoad As Measure(Of UnitPower)
                    Dim tempDuctHeadroom As Measure(Of UnitPower)


                    ' Every working value starts at zero except infiltration, so the non-Manual J
                    ' path and the row tests below see zero for duct and humidity/piping loads.
                    tempTotalHeadroom = UnitPower.Zero
                    tempDbHeatingHeadRoom = UnitPower.Zero
                    tempInfilHeadRoom = hloss.InfiltrationLoss
                    tempOtherHeadroom = UnitPower.Zero

                    tempDuctLoad = UnitPower.Zero
                    tempDuctHeadroom = UnitPower.Zero

                    ' The Manual J method adds humidity, piping and duct loads on top of the
                    ' summary's total load.
                    If CAD.Application.App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = HeatLoss.ManualJ.ManualJ.MethodID Then

                        Dim jbldg As HeatLoss.ManualJ.JBuilding = CAD.Application.App.AW.CurrentDocument.JBuilding

                        tempDuctLoad = jbldg.ZoneLoad.Winter.DuctLoad_Sensible
                        ' Ventilation served by ducts is the building's winter sensible
                        ' ventilation minus that of the non-duct heated rooms, e.g. 3000 - 1000 =
                        ' 2000.
                        tempDuctHeadroom = jbldg.ZoneLoad.Winter.Ventilation_Sensible - (jbldg.AllRooms.NonDuctHeatedRooms.ZoneLoad.Winter.Ventilation_Sensible)

                        tempOtherHeadroom = jbldg.ZoneLoad.Winter.Humidity + jbldg.ZoneLoad.Winter.PipingLoad

                        ' Component losses exclude back losses and infiltration but include the
                        ' extra Manual J loads. For example, total 50000, radiant 4000,
                        ' infiltration 6000, other 1000 and duct 2000 give 50000 - 4000 - 6000 +
                        ' 1000 + 2000 = 43000, and the total heating load becomes 53000.
                        tempDbHeatingHeadRoom = hloss.TotalLoad - hloss.RadiantSystemLoss - tempInfilHeadRoom + tempOtherHeadroom + tempDuctLoad

                        tempTotalHeadroom = hloss.TotalLoad + tempOtherHeadroom + tempDuctLoad
                    Else

                        ' Without Manual J, component losses are the total minus back losses and
                        ' infiltration, e.g. 50000 - 4000 - 6000 = 40000, and the total heating
                        ' load stays at 50000.
                        tempDbHeatingHeadRoom = hloss.TotalLoad - hloss.RadiantSystemLoss - tempInfilHeadRoom

                        tempTotalHeadroom = hloss.TotalLoad
                    End If


                    ' Every load row below is added only for a positive value, so zero or negative
                    ' results simply leave the row out.
                    If tempDbHeatingHeadRoom > UnitPower.Zero Then
                        .ReportItems.AddNew("Component Losses:", tempDbHeatingHeadRoom, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    ' Infiltration is hidden for manual heat loss even when the summary reports a
                    ' positive value.
                    If CAD.Application.App.AW.CurrentDocument.DesignSettings.IsManualHeatloss = False Then
                        If tempInfilHeadRoom > UnitPower.Zero Then
                            .ReportItems.AddNew("Infiltration/Ventilation:", tempInfilHeadRoom, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                        End If
                    End If

                    If hloss.RadiantSystemLoss > UnitPower.Zero Then
                        .ReportItems.AddNew("Radiant Back Losses:", hloss.RadiantSystemLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    If tempTotalHeadroom > UnitPower.Zero Then
                        .ReportItems.AddNew("Total Heating Load:", tempTotalHeadroom, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    .ReportItems.AddBlankRow()

                    If hloss.RadiantHeatingLoadIntoRoom > UnitPower.Zero Then
                        .ReportItems.AddNew("Radiant Heating:", hloss.RadiantHeatingLoadIntoRoom, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    If hloss.RadiantSystemLoss > UnitPower.Zero Then
                        .ReportItems.AddNew("Radiant Back Losses:", hloss.RadiantSystemLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    If hloss.BaseBoardLoad > UnitPower.Zero Then
                        .ReportItems.AddNew("Baseboard:", hloss.BaseBoardLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    If hloss.ForcedAirLoad > UnitPower.Zero Then
                        .ReportItems.AddNew("Forced Air:", hloss.ForcedAirLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    If hloss.OtherLoad > UnitPower.Zero Then
                        .ReportItems.AddNew("Other:", hloss.OtherLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    If tempOtherHeadroom > UnitPower.Zero Then
                        .ReportItems.AddNew("Humidity & Piping Losses:", tempOtherHeadroom, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    If tempDuctLoad > UnitPower.Zero Then
                        .ReportItems.AddNew("Duct Losses:", tempDuctLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    If tempDuctHeadroom > UnitPower.Zero Then
                        .ReportItems.AddNew("Central Ventilation Load:", tempDuctHeadroom, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If


                    If tempTotalHeadroom > UnitPower.Zero Then
                        .ReportItems.AddNew("Total Heating Load:", tempTotalHeadroom, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If


                End If
            End With

        End If

        ' Table 4 is filled for every project type, including snow melt, but it is shown only when
        ' tubing information is off and cooling is both requested and enabled.
        With headerTable4
            If materialsListProject.Settings.DrawingOnly = False Then
                ' The cooling rows and their trailing blank row come first, so the heating totals
                ' always end the table.
                If Me.ShowRadiantCoolingInformation Then

                    If materialsListProject.RoomAreas.Cooling_TotalRadiantLoad > UnitPower.Zero Then
                        .ReportItems.AddNew("Total Radiant Cooling:", materialsListProject.RoomAreas.Cooling_TotalRadiantLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    If materialsListProject.RoomAreas.Cooling_TotalSupplemental > UnitPower.Zero Then
                        .ReportItems.AddNew("Supplemental Cooling:", materialsListProject.RoomAreas.Cooling_TotalSupplemental, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    ' Total cooling is radiant plus supplemental cooling, e.g. 3000 + 500 = 3500;
                    ' the total row is listed only when that sum is positive.
                    Dim totalcooling As Measure(Of UnitPower) = materialsListProject.RoomAreas.Cooling_TotalRadiantLoad + materialsListProject.RoomAreas.Cooling_TotalSupplemental
                    If totalcooling > UnitPower.Zero Then
                        .ReportItems.AddNew("Total Cooling:", totalcooling, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If

                    .ReportItems.AddBlankRow()
                End If

                ' Summed before the individual rows are tested, so the total row can appear even
                ' when only one of the two parts is positive.
                Dim totalHeating As Measure(Of UnitPower) = materialsListProject.RoomAreas.TotalRadiantLoad + materialsListProject.RoomAreas.TotalSupplemental

                If materialsListProject.RoomAreas.TotalRadiantLoad > UnitPower.Zero Then
                    .ReportItems.AddNew("Total Radiant Heating:", materialsListProject.RoomAreas.TotalRadiantLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                End If

                If materialsListProject.RoomAreas.TotalSupplemental > UnitPower.Zero Then
                    .ReportItems.AddNew("Supplemental Heating", materialsListProject.RoomAreas.TotalSupplemental, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                End If

                If totalHeating > UnitPower.Zero Then
                    .ReportItems.AddNew("Total Heating", totalHeating, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                End If
            End If
        End With


        ' The fonts are set after all rows are added but before GenerateReport, which renders the
        ' tables.
        headerTable1.DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
        headerTable2.DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
        headerTable3.DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
        headerTable4.DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)

        ' Table 1 always goes to SubReport1. With tubing information on, tables 2 and 3 fill the
        ' other two subreports and table 4 is not used.
        Me.SubReport1.Report = headerTable1.GenerateReport
        If Me.ShowTubingInformation Then
            Me.SubReport2.Report = headerTable2.GenerateReport
            Me.SubReport3.Report = headerTable3.GenerateReport
        Else
            Me.SubReport2.Report = headerTable3.GenerateReport
            ' Both conditions are evaluated. When either is False, SubReport3 keeps whatever
            ' report it already had, and table 4 is not generated.
            If Me.ShowRadiantCoolingInformation And caddocument.RadiantDesignDefaults.IsCoolingEnabled Then
                Me.SubReport3.Report = headerTable4.GenerateReport
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the project's total system volume, which is used as the tubing volume row in table
    ''' 2.
    ''' </summary>
    Private Function getTubingVolume() As Measure(Of UnitVolume)

        Return materialsListProject.TotalSystemVolume

    End Function


    ''' <summary>
    ''' When tubing information is off, moves SubReport3 to SubReport2's left position.
    ''' </summary>
    Private Sub SuppOutTempTableReports()
        If Me.ShowTubingInformation = False Then
            Me.SubReport3.Left = Me.SubReport2.Left
        End If
    End Sub

End Class
