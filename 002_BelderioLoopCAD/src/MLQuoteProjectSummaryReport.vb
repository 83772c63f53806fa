' Builds a project summary from two item tables, design specifications and material summary, and
' renders them into two subreports when the detail section formats. The constructor stores the
' document and derives a materials-list project from it through the radiant provider. Formatting
' follows one of three branches: quick budget estimate documents show only the stored budget
' summary text, snow-melt projects list snow-melt settings and totals, and every other project is
' treated as heating. In the last two branches, standard layout documents take their counts from
' the materials list or the heating system, and other types take them from the quick panels
' collected from the document.
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant

Public Class MLQuoteProjectSummaryReport

    Public Sub New(ByVal project As CAD.Document.CADDocument)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _mlProject = project
        _radiantMaterialList = Materials.MaterialsProjectCreator.CreateMaterialsProject(project, LoopCADAddOnBase.RadiantProvider)
        ' A one-element data source gives the report a single record, so Detail1_Format runs once
        ' and the summary prints once.
        DataSource = {""}
    End Sub

#Region " Fields "
    Private _mlProject As CAD.Document.CADDocument
    Private _radiantMaterialList As Radiant.GenericMaterials.MLFramework.MaterialsListProject
#End Region

#Region " Private Properties "
    ''' <summary>
    ''' True unless the design is drawing-only; it gates the load rows as well as the
    ''' calculation-method and location rows.
    ''' </summary>
    Private ReadOnly Property ShowRadiantFields() As Boolean
        Get
            Return Not _mlProject.DesignSettings.DrawingOnly
        End Get
    End Property
#End Region

    Private Sub Detail1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Dim designSpecs As New Reports.ItemTableReport(1.3, 2.2, 0.2)
        Dim materialSummary As New Reports.ItemTableReport(1.5, 0.5, 0.5)

        ' Both values are fetched before branching because the snow-melt and heating branches each
        ' use them for non-standard-layout totals.
        Dim heatlossSummary As HeatLoss.HeatlossSummary = _mlProject.GetHeatlossSummary
        Dim allQuickPanels As CAD.Document.QuickHeatedPanelCollection = QuickDesignRadiantCalcs.GetAllPanels(_mlProject)
        Dim noOfCircuits As Integer = 0
        If _mlProject.DocumentType = CAD.Document.DocumentType.QuickBudgetEstimate Then
            ' Without a budget quote the method exits before the subreports are assigned, so
            ' neither table is rendered.
            If Not _mlProject.Quotation.BudgetQuote Then Exit Sub
            'DESIGN SPECS
            With designSpecs
                ' The budget summary text is the only row, and the material summary table gets no
                ' rows in this branch.
                .ReportItems.AddNew(_mlProject.Quotation.BudgetQuoteProjectSummary, "<SPAN>", "<SPAN>")
            End With

            'MATERIAL SUMMARY
            'empty
        ElseIf _mlProject.RadiantDesignDefaults.IsSnowMeltProject Then
            'DESIGN SPECS
            designSpecs.Columns("Units").Width = 0.5
            ' Only snow-melt projects narrow the Units column to 0.5 and set the Value column to
            ' 2.1; other branches keep the widths given at construction.
            designSpecs.Columns("Value").Width = 2.1
            'end define column widths
            noOfCircuits = _mlProject.RadiantHeatingSystem.SnowMeltManifolds.TotalNumberOfCircuits
            With designSpecs
                'add the document design draft items
                If Not _radiantMaterialList.Settings.DrawingOnly Then
                    For Each reportItem As Units.ReportItem In _radiantMaterialList.Settings.SnowMeltReportItems
                        ' Items with a suffix show it in the units column, and items without one
                        ' get the "<SPAN>" marker used for other unitless text rows.
                        If reportItem.Suffix <> String.Empty Then
                            .ReportItems.AddNew(reportItem.Name, reportItem.Value.ToString, reportItem.Suffix)
                        Else
                            .ReportItems.AddNew(reportItem.Name, reportItem.Value.ToString, "<SPAN>")
                        End If
                    Next
                End If
                .ReportItems.AddNew("Total Area:", _radiantMaterialList.SnowMeltAreas.TotalArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            End With

            ' MATERIAL SUMMARY
            With materialSummary
                ' Standard layouts count circuits and manifolds from the materials list. Other
                ' types report tubing, circuits and manifolds from the quick panels.
                If _mlProject.DocumentType = CAD.Document.DocumentType.StandardLayout Then
                    .ReportItems.AddNew("Total Circuits:", _radiantMaterialList.CircuitsAll.Count.ToString, String.Empty)
                    .ReportItems.AddNew("Total Manifolds:", _radiantMaterialList.ManifoldsAll.Count.ToString, String.Empty)

                    If ShowRadiantFields Then
                        .ReportItems.AddNew("Total Snow Melt Load:", _radiantMaterialList.SnowMeltAreas.TotalRadiantLoad, LoopCADAddOnBase.UnitTemplates.HeatlossTemplate)
                    End If
                Else
                    .ReportItems.AddNew("Total Tubing:", allQuickPanels.TotalTubingLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
                    .ReportItems.AddNew("Total Circuits:", allQuickPanels.CircuitCount.ToString, String.Empty)
                    .ReportItems.AddNew("Total Manifolds:", allQuickPanels.ManifoldIDs.Count.ToString, String.Empty)
                    If ShowRadiantFields Then
                        ' Here the snow-melt load comes from the heat-loss summary, whereas the
                        ' standard-layout branch uses the radiant load of the snow-melt areas.
                        .ReportItems.AddNew("Total Snow Melt Load:", heatlossSummary.TotalLoad, LoopCADAddOnBase.UnitTemplates.HeatlossTemplate)
                    End If
                End If

            End With
        Else 'heating
            ' This circuit count is read from the radiant manifolds and is shown only for standard
            ' layouts, as "Total RH Circuits".
            noOfCircuits = _mlProject.RadiantHeatingSystem.RadiantManifolds.TotalNumberOfCircuits
            'DESIGN SPECS
            With designSpecs

                If ShowRadiantFields Then
                    .ReportItems.AddNew("Load Calculation Method:", LoopCADAddOnBase.LoadCalculationMethod(_mlProject).Name, "<SPAN>")
                    ' Location and outdoor design temperature are listed only when heat loss is
                    ' calculated rather than entered manually.
                    If _mlProject.DesignSettings.IsManualHeatloss = False Then
                        .ReportItems.AddNew("Design Location: ", _mlProject.DesignSettings.DesignLocation.Name & ", " & _mlProject.DesignSettings.DesignLocation.ProvState, "<SPAN>")
                        .ReportItems.AddNew("Outdoor Temperature:", _mlProject.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp, CAD.Application.App.AW.MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
                    End If
                End If
                .ReportItems.AddNew("Floorplans / Levels:", _mlProject.Floorplans.Count.ToString, String.Empty)
                .ReportItems.AddNew("Total Area:", heatlossSummary.Area, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)

            End With

            ' MATERIAL SUMMARY
            With materialSummary
                'heating
                If ShowRadiantFields Then
                    ' Without cooling, one load row plus a blank row is added; with cooling, the
                    ' heating and cooling loads fill two rows, so the table has the same row count
                    ' either way.
                    If Not _mlProject.RadiantDesignDefaults.IsCoolingEnabled Then
                        .ReportItems.AddNew("Total Heating Load:", heatlossSummary.TotalLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                        .ReportItems.AddBlankRow()
                    Else
                        .ReportItems.AddNew("Total Radiant Heating Load:", heatlossSummary.RadiantHeatingLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                        .ReportItems.AddNew("Total Radiant Cooling Load:", _radiantMaterialList.RoomAreas.Cooling_TotalRadiantLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                    End If
                End If

                If _mlProject.DocumentType = CAD.Document.DocumentType.StandardLayout Then
                    .ReportItems.AddNew("Total RH Circuits:", noOfCircuits.ToString, String.Empty)
                    .ReportItems.AddNew("Total Manifolds:", _mlProject.RadiantHeatingSystem.RadiantManifolds.Count.ToString, String.Empty)
                    .ReportItems.AddNew("Total Zones:", _mlProject.Zones.ActiveZones.Count.ToString, String.Empty)
                Else
                    .ReportItems.AddNew("Total Tubing:", allQuickPanels.TotalTubingLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
                    .ReportItems.AddNew("Total Circuits:", allQuickPanels.CircuitCount.ToString, String.Empty)
                    .ReportItems.AddNew("Total Manifolds:", allQuickPanels.ManifoldIDs.Count.ToString, String.Empty)
                    ' Zones for non-standard layouts come from the materials list, while standard
                    ' layouts count the document's active zones.
                    .ReportItems.AddNew("Total Zones:", _radiantMaterialList.Zones.Count.ToString, String.Empty)

                End If

            End With
        End If

        ' Every branch reaches this point except the non-budget-quote exit; fonts must be set
        ' before GenerateReport, whose output becomes the two subreports.
        designSpecs.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)
        materialSummary.DefaultCellFont = New Drawing.Font("Arial", 8, Drawing.FontStyle.Regular)
        SubReport1.Report = designSpecs.GenerateReport
        SubReport2.Report = materialSummary.GenerateReport
    End Sub
End Class
