' Builds the snow melt design report: the constructor gathers the areas of every snow melt
' floorplan, sorts them by name and binds them as the data source. Each detail format fills the
' area name and three sub-reports for the area at CurrentSnowMeltIdx, then advances that index, so
' details must format once per area in collection order. Group header and footer events attach
' project-wide design summary, manifold summary and tubing circuit reports. Calculation rows are
' left out when the design settings mark the project as drawing only.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.LoopCAD.Materials
Imports Belderio.LoopCAD.LoopCADAddOnBase
Imports Belderio.LoopCAD.LoopLayout
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Reports
Imports DataDynamics.ActiveReports
Imports Belderio.CAD.Document.DesignParams
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.BackgroundThreadProgressWindow
Imports Belderio.CAD.Application.ProgressWindowHelperFunctions
Imports Belderio.Library

Partial Public Class SnowmeltDesignReport
    Inherits MasterReportLandscape

#Region " Private Members "
    ''' <summary>
    ''' Every snow melt area in the document, sorted by name; it is both the report's data source
    ''' and the list that CurrentSnowMeltIdx walks through.
    ''' </summary>
    Private _snowMeltAreaCollection As New SnowMeltAreaCollection

#End Region 'Private Members

#Region " Constructors "

    Public Sub New(project As CADDocument)
        MyBase.New(project)
        'Add a snow melt area collection of all snowmelt area in the project
        For Each fp In App.AW.CurrentDocument.Floorplans
            If fp.StructureType = FloorplanStructureType.SnowMelt Then
                _snowMeltAreaCollection.Add(fp.SnowMeltAreas)
            End If
        Next

        ' Sorting happens before the collection is bound as the data source, so the detail order
        ' and the index order match.
        SortAlphaNum.SortByAlphaNum(_snowMeltAreaCollection, "Name")
        InitializeComponent()

        Me.ReportTitle = "Snow Melt System Design Report"
        Me.ReportSubTitle = ""
        ' The index starts at zero, so the first detail format reads the first area after sorting.
        CurrentSnowMeltIdx = 0

        Me.DataSource = _snowMeltAreaCollection

    End Sub

#End Region 'Constructors

#Region " Private Methods "

    ''' <summary>
    ''' True unless the design settings say drawing only; it gates the load and calculation rows in
    ''' the sub-reports below.
    ''' </summary>
    Private ReadOnly Property ShowCalculations As Boolean
        Get
            Return Not Project.DesignSettings.DrawingOnly
        End Get
    End Property

    Private Sub DesignSummary_Format(sender As Object, e As EventArgs) Handles DesignSummaryGroupHeader.Format
        DesignSummaryReport.Report = CreateDesignSummaryReport(Project)
    End Sub
    ''' <summary>
    ''' Builds a materials list project from the current document with the radiant provider, then
    ''' wraps it in a heating system header that also shows tubing information.
    ''' </summary>
    Private Function CreateDesignSummaryReport(ByVal caddocument As CADDocument) As MLHeatingSystemHeaderReport
        'Create Materials List Project
        Dim mlProject As Radiant.GenericMaterials.MLFramework.MaterialsListProject = MaterialsProjectCreator.CreateMaterialsProject(Belderio.CAD.Application.App.AW.CurrentDocument, LoopCADAddOnBase.RadiantProvider)

        'Create design summary header
        Dim summaryReport As New MLHeatingSystemHeaderReport(mlProject, caddocument)
        summaryReport.ShowTubingInformation = True

        Return summaryReport
    End Function

    Private ReadOnly Property CurrentSnowMelt As SnowMeltArea
        Get
            ' An empty collection returns Nothing here, so Detail_Format fills nothing and only
            ' moves the index.
            If _snowMeltAreaCollection.Count > 0 Then
                Return _snowMeltAreaCollection(CurrentSnowMeltIdx)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Private CurrentSnowMeltIdx As Integer
    ''' <summary>
    ''' Fills the detail for the area at the current index and then advances the index, so it stays
    ''' in step with the data source rows as long as each row formats once.
    ''' </summary>
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles SnowmeltDetails.Format
        If CurrentSnowMelt IsNot Nothing Then
            Dim snowMelt As SnowMeltArea = CurrentSnowMelt

            Me.SnowmeltNameLabel.Text = snowMelt.AreaName
            Me.SubReport1.Report = CreateDesignSummarySubReport(snowMelt)
            Me.SubReport2.Report = CreateConstructionSummarySubReport(snowMelt)
            Me.SubReport3.Report = CreateLoadCalculationSubReport(snowMelt)
        End If

        CurrentSnowMeltIdx += 1
    End Sub
    ''' <summary>
    ''' The footer builds the manifold summary and tubing circuit details from the whole project,
    ''' not from one area.
    ''' </summary>
    Private Sub ManifoldAndTubing_Format(sender As Object, e As EventArgs) Handles ManifoldAndTubingGroupFooter.Format
        Me.ManifoldSummaryReport.Report = CreateManifoldSummaryHeader(Project)
        Me.TubingCircuitDetailsReport.Report = CreateTubingCircuitDetailsReport(Project)

    End Sub
    Private Function CreateDesignSummarySubReport(ByVal snowMeltArea As SnowMeltArea) As ActiveReport
        ' Only this sub-report is passed through FormatTableReport; the cast keeps the
        ' ItemTableReport type so its item rows can be added.
        Dim report As New ItemTableReport(1.3F, 1.1F, 0.3F)

        'formats the report
        report = CType(ReportFunctions.FormatTableReport(report), ItemTableReport)

        Dim csummary As New SnowmeltAreaSummary(snowMeltArea)

        With report
            .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)


            .ReportItems.AddNew("Total Area:", csummary.TotalArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)
            .ReportItems.AddNew("Heated Area:", csummary.HeatedArea, LoopCADAddOnBase.MeasureInputTemplates.RoomAreaInputTemplate)

            .ReportItems.AddNew("Construction:", csummary.Construction, "")
            .ReportItems.AddNew("Slab Depth:", csummary.SlabDepth, LoopCADAddOnBase.MeasureInputTemplates.SlabThicknessTemplate)
            .ReportItems.AddBlankRow()
            'Check if the load was user specified
            If Not snowMeltArea.IsUserUnitLoad And ShowCalculations Then
                .ReportItems.AddNew("Characteristic Length:", snowMeltArea.CharacteristicLength, LoopCADAddOnBase.UnitTemplates.LongLengthTemplate)
                .ReportItems.AddNew("Wind Velocity Multiplier:", csummary.WindVelocityMult, "")
                .ReportItems.AddNew("Snow Free Area Ratio:", csummary.SnowFreeAreaRatio, "")
            End If
        End With

        Return report.GenerateReport
    End Function

    Private Function CreateConstructionSummarySubReport(ByVal snowMeltArea As SnowMeltArea) As ActiveReport
        Dim report As New ItemTableReport(1.1F, 1.3F, 0.3F)
        Dim csummary As New SnowmeltAreaSummary(snowMeltArea)

        With report
            .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)

            .ReportItems.AddNew("Tubing:", csummary.Tubing, "")
            .ReportItems.AddNew("Total Circuits:", csummary.TotalCircuits, "")
            .ReportItems.AddNew("Avg. Circuit Length:", csummary.AvgCircuitLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            .ReportItems.AddNew("Total Length in panel:", csummary.TotalLength, LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate)
            .ReportItems.AddNew("Avg. Tube Spacing:", csummary.AvgTubeSpacing, LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate)
            ' Supply temperature needs calculations shown; Confidence also needs the load to be
            ' calculated rather than entered by the user.
            If ShowCalculations Then
                .ReportItems.AddNew("Min Supply Temp:", csummary.SuppyWaterTemp, LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate)
                'Check if the load was user specified
                If Not snowMeltArea.IsUserUnitLoad Then
                    .ReportItems.AddNew("Confidence:", csummary.Confidence, "")
                End If
            End If

        End With

        Return report.GenerateReport
    End Function

    Private Function CreateLoadCalculationSubReport(ByVal snowMeltArea As SnowMeltArea) As ActiveReport
        Dim report As New ItemTableReport(1.2F, 0.8F, 1.0F)
        Dim csummary As New SnowmeltAreaSummary(snowMeltArea)
        ' In drawing-only mode no rows are added, and an empty table is still generated and
        ' returned.
        If ShowCalculations Then

            With report

                .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)

                .ReportItems.AddNew("Design Load:", csummary.DesignLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                .ReportItems.AddNew("Downward Loss:", csummary.DownwardLoss, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)

                'Check if the load was user specified
                If snowMeltArea.IsUserUnitLoad Then
                    .ReportItems.AddNew("Total Heat Load:" & vbCrLf & "(User Specified Load)", csummary.TotalHeatLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                Else
                    .ReportItems.AddNew("Total Heat Load:", csummary.TotalHeatLoad, LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate)
                End If

            End With
        End If

        Return report.GenerateReport
    End Function

    Private Function CreateManifoldSummaryHeader(ByVal project As CADDocument) As SnowmeltManifoldSummaryReport
        Dim summary As New SnowmeltManifoldSummaryReport(project)

        Return summary
    End Function

    Private Function CreateTubingCircuitDetailsReport(ByVal project As CADDocument) As TubingCircuitDetailsReport
        Return New TubingCircuitDetailsReport(project)
    End Function

#End Region 'Private Methods

End Class
