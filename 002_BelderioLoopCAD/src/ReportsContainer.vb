' Two ActiveReports reports each take a CAD document and, when their detail section formats, build
' table reports from it and place the generated output in sub-report controls. The manifold
' summary fills one table from the document's manifold summary rows, and its calculation columns
' appear only when the design is not drawing-only. The design summary header fills two item tables
' that print side by side: project settings and floorplan areas on the left, and the heating load
' breakdown on the right. Each constructor runs InitializeComponent before storing the document,
' and the Format handlers read that stored document directly.
Imports System.Windows.Forms
Imports Belderio.Library.Shared
Imports devDept.Eyeshot.Labels
Imports System.Resources
Imports Belderio.Reports
Imports Belderio.Reports.ReportFunctions
Imports DataDynamics.ActiveReports

#Region "Snowmelt Manifold Summary Report"

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class SnowmeltManifoldSummaryReport
   Inherits DataDynamics.ActiveReports.ActiveReport

#Region "Constructors"

   ''' <summary>
   ''' InitializeComponent must run first so that the detail section and sub-report exist before the
   ''' document reference is kept for the Format handler.
   ''' </summary>
   Public Sub New(project As CAD.Document.CADDocument)
      MyBase.New()

      Me.InitializeComponent()
      Me.m_CADDocument = project

   End Sub

#End Region

#Region "Properties"

   Protected ReadOnly Property Project As CAD.Document.CADDocument
      Get
         Return m_CADDocument
      End Get
   End Property

   Private m_CADDocument As CAD.Document.CADDocument
   ''' <summary>
   ''' This is false when the design is drawing-only, and CreateManifoldSummaryReport then leaves
   ''' out every calculated column.
   ''' </summary>
   Private ReadOnly Property ShowCalculations As Boolean
      Get
         Return Not m_CADDocument.DesignSettings.DrawingOnly
      End Get
   End Property

#End Region

#Region "Events"

#Region "ReportLayout"

   '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   'ManifoldSummary
   '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Private WithEvents ManifoldSummaryDetail As DataDynamics.ActiveReports.Detail
   Friend WithEvents ManifoldSummaryDetailSubReport As DataDynamics.ActiveReports.SubReport

#End Region

#End Region

#Region "Designer"

   ''' <summary>
   ''' Nothing extra is released here; disposal is passed straight to the base report.
   ''' </summary>
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
      End If
      MyBase.Dispose(disposing)
   End Sub

   <System.Diagnostics.DebuggerStepThrough()>
   Private Sub InitializeComponent()
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SnowmeltManifoldSummaryReport))
      Me.ManifoldSummaryDetail = New DataDynamics.ActiveReports.Detail()
      Me.ManifoldSummaryDetailSubReport = New DataDynamics.ActiveReports.SubReport()
      CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
      '
      'ManifoldSummaryDetail
      '
      Me.ManifoldSummaryDetail.ColumnSpacing = 0.0!
      Me.ManifoldSummaryDetail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ManifoldSummaryDetailSubReport})
      Me.ManifoldSummaryDetail.Height = 0.3958333!
      Me.ManifoldSummaryDetail.Name = "ManifoldSummaryDetail"
      '
      'ManifoldSummaryDetailSubReport
      '
      Me.ManifoldSummaryDetailSubReport.CloseBorder = False
      Me.ManifoldSummaryDetailSubReport.Height = 0.2405!
      Me.ManifoldSummaryDetailSubReport.Left = 0.0!
      Me.ManifoldSummaryDetailSubReport.Name = "ManifoldSummaryDetailSubReport"
      Me.ManifoldSummaryDetailSubReport.Report = Nothing
      Me.ManifoldSummaryDetailSubReport.ReportName = "ManifoldSummaryDetailSubReport"
      Me.ManifoldSummaryDetailSubReport.Top = 0.0625!
      Me.ManifoldSummaryDetailSubReport.Width = 9.938!
      '
      'SnowmeltManifoldSummaryReport
      '
      Me.MasterReport = False
      Me.PageSettings.PaperHeight = 11.0!
      Me.PageSettings.PaperWidth = 8.5!
      Me.PrintWidth = 9.906!
      Me.Sections.Add(Me.ManifoldSummaryDetail)
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black", "Normal"))
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
      CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
   End Sub

#End Region

#Region "Methods"

   ''' <summary>
   ''' Each time the detail section formats, a new table is built, sized to the sub-report control
   ''' and generated into it, so the output reflects the document as it stands at that moment.
   ''' </summary>
   Private Sub Me_FetchData(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManifoldSummaryDetail.Format

      Dim Report = CreateManifoldSummaryReport()

      ' The table is given the sub-report's width (9.938) so that its columns fill the space the
      ' layout reserves.
      Report.AutoSizeWidth = Me.ManifoldSummaryDetailSubReport.Width
      Me.ManifoldSummaryDetailSubReport.Report = Report.GenerateReport

   End Sub

#Region "Prepared Report"

   ''' <summary>
   ''' Columns bind by property name to the items from GetRHManifoldSummary, so each second argument
   ''' must match a property on those items.
   ''' </summary>
   Private Function CreateManifoldSummaryReport() As Reports.TableReport

      Dim table = ReportFunctions.FormatTableReport(New Reports.TableReport)

      With table
         .DataSource = ReportFunctions.GetRHManifoldSummary(Project)
         .AddColumn("Manifold Name", "Name", TextAlignment.Left)
         .AddColumn("# Circuits", "NumberOfCircuits", TextAlignment.Center)
         ' With DrawingOnly set, only three columns remain: Manifold Name, # Circuits and Manifold
         ' Type.
         If ShowCalculations Then
            .AddColumn("Flowrate", "TotalFlowrateText", TextAlignment.Center)
            .AddColumn("Head Loss", "MaxHeadLossText", TextAlignment.Center)
            ' vbCrLf splits the header over two lines, which keeps the narrow centred columns from
            ' widening.
            .AddColumn("Required" & vbCrLf & "Temp.", "MaxRequiredTempText", TextAlignment.Center)
            .AddColumn("Supplied" & vbCrLf & "Temp.", "SuppliedTempText", TextAlignment.Center)
            .AddColumn("Max Temp." & vbCrLf & "Drop", "MaxTempDropText", TextAlignment.Center)
         End If
         .AddColumn("Manifold Type", "ManifoldTypeText", TextAlignment.Center)

         ' Columns are looked up by their header text, so renaming "Manifold Name" or "Manifold
         ' Type" also means changing these lookups. The name column takes up whatever width is
         ' left, up to the 1.5 cap set below.
         .VariableWidthColumn = .Columns.Item("Manifold Name")
         .MinimumColumnWidth = 0.1F
         .Columns.Item("Manifold Name").MaximumColumnWidth = 1.5F
         .Columns.Item("Manifold Type").MaximumColumnWidth = 1.5F

      End With
      Return table

   End Function

#End Region

#End Region

End Class

#End Region

#Region "Design Summary Header"

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class DesignSummaryHeaderReport
   Inherits DataDynamics.ActiveReports.ActiveReport

#Region "Constructors"

   Public Sub New(project As CAD.Document.CADDocument)
      MyBase.New()

      Me.InitializeComponent()
      Me.m_CADDocument = project

      ' A one-item data source gives the report a single record, so the detail section and
      ' Me_Format are processed once.
      Me.DataSource = {""}

   End Sub

#End Region

#Region "Properties"

   Private m_CADDocument As CAD.Document.CADDocument

   ''' <summary>
   ''' When set before the report runs, this adds a "Total Zones" row that counts the document's
   ''' active zones.
   ''' </summary>
   Property ShowFieldTotalZones As Boolean = False

#End Region

#Region "Events"

#Region "ReportLayout"

   '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   'DesignSummaryHeader
   '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
   Friend WithEvents SubReport1 As DataDynamics.ActiveReports.SubReport
   ''' <summary>
   ''' SubReport2 sits at left 4.875, just to the right of SubReport1, which ends at 4.5625, so the
   ''' two tables print side by side.
   ''' </summary>
   Friend WithEvents SubReport2 As DataDynamics.ActiveReports.SubReport

#End Region

#End Region

#Region "Designer"

   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
      End If
      MyBase.Dispose(disposing)
   End Sub

   <System.Diagnostics.DebuggerStepThrough()>
   Private Sub InitializeComponent()
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DesignSummaryHeaderReport))
      Me.Detail1 = New DataDynamics.ActiveReports.Detail()
      Me.SubReport1 = New DataDynamics.ActiveReports.SubReport()
      Me.SubReport2 = New DataDynamics.ActiveReports.SubReport()
      CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
      '
      'Detail1
      '
      Me.Detail1.ColumnSpacing = 0.0!
      Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.SubReport1, Me.SubReport2})
      Me.Detail1.Height = 0.5208333!
      Me.Detail1.Name = "Detail1"
      '
      'SubReport1
      '
      Me.SubReport1.Border.BottomColor = System.Drawing.Color.Black
      Me.SubReport1.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
      Me.SubReport1.Border.LeftColor = System.Drawing.Color.Black
      Me.SubReport1.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
      Me.SubReport1.Border.RightColor = System.Drawing.Color.Black
      Me.SubReport1.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
      Me.SubReport1.Border.TopColor = System.Drawing.Color.Black
      Me.SubReport1.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
      Me.SubReport1.CloseBorder = False
      Me.SubReport1.Height = 0.5!
      Me.SubReport1.Left = 0.0!
      Me.SubReport1.Name = "SubReport1"
      Me.SubReport1.Report = Nothing
      Me.SubReport1.ReportName = "SubReport1"
      Me.SubReport1.Top = 0.0!
      Me.SubReport1.Width = 4.5625!
      '
      'SubReport2
      '
      Me.SubReport2.Border.BottomColor = System.Drawing.Color.Black
      Me.SubReport2.Border.BottomStyle = DataDynamics.ActiveReports.BorderLineStyle.None
      Me.SubReport2.Border.LeftColor = System.Drawing.Color.Black
      Me.SubReport2.Border.LeftStyle = DataDynamics.ActiveReports.BorderLineStyle.None
      Me.SubReport2.Border.RightColor = System.Drawing.Color.Black
      Me.SubReport2.Border.RightStyle = DataDynamics.ActiveReports.BorderLineStyle.None
      Me.SubReport2.Border.TopColor = System.Drawing.Color.Black
      Me.SubReport2.Border.TopStyle = DataDynamics.ActiveReports.BorderLineStyle.None
      Me.SubReport2.CloseBorder = False
      Me.SubReport2.Height = 0.5!
      Me.SubReport2.Left = 4.875!
      Me.SubReport2.Name = "SubReport2"
      Me.SubReport2.Report = Nothing
      Me.SubReport2.ReportName = "SubReport1"
      Me.SubReport2.Top = 0.0!
      Me.SubReport2.Width = 4.0!
      '
      'DesignSummaryHeaderReport
      '
      Me.MasterReport = False
      Me.PageSettings.PaperHeight = 11.0!
      Me.PageSettings.PaperWidth = 8.5!
      Me.PrintWidth = 9.010417!
      Me.Sections.Add(Me.Detail1)
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black; ", "Normal"))
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold; ", "Heading1", "Normal"))
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic; ", "Heading2", "Normal"))
      Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold; ", "Heading3", "Normal"))
      CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
   End Sub

#End Region

#Region "Methods"

   Private Sub Me_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format

      'Project settings and Heatloss data
      Dim table1 = New Reports.ItemTableReport(1.5F, 2.3F, 0.2F)
      ' The two tables are built with different width arguments because one holds long setting
      ' names and the other holds load values.
      Dim table2 = New Reports.ItemTableReport(1.5F, 1.0F, 1.0F)

      ' The heat-loss summary is fetched once and used by both tables, so the total area and the
      ' loads come from the same snapshot.
      Dim heatlosssummary = m_CADDocument.GetHeatlossSummary

      With table1
         ' Settings rows appear only for designs that are not drawing-only. Location and outdoor
         ' temperature are also skipped for manual heat loss, because no design location applies.
         If m_CADDocument.DesignSettings.DrawingOnly = False Then
            If m_CADDocument.DesignSettings.IsManualHeatloss = False Then .ReportItems.AddNew("Design Location:", m_CADDocument.DesignSettings.DesignLocation.Name & ", " & m_CADDocument.DesignSettings.DesignLocation.ProvState, "<SPAN>")
            .ReportItems.AddNew("Load Calculation Method:", m_CADDocument.GetHeatingLoadCalcMethod.Name, "<SPAN>")
            If m_CADDocument.DesignSettings.IsManualHeatloss = False Then .ReportItems.AddNew("Outdoor Temperature:", m_CADDocument.DesignSettings.DesignLocation.OutdoorHeatingDesignTemp, MeasureInputTemplates.HeatingDesignTemperatureInputTemplate)
         End If

         'levels/floorplans
         .ReportItems.AddNew("Floorplans / Levels:", "", "")
         ' Each floorplan gets an indented row with the area from its own summary. The "Total
         ' Area" row that follows uses the document-wide summary.
         For Each fp In m_CADDocument.Floorplans
            .ReportItems.AddNew("     " & fp.Name, fp.GetHeatlossSummary.Area, MeasureInputTemplates.RoomAreaInputTemplate)
         Next

         'total area
         .ReportItems.AddNew("Total Area:", heatlosssummary.Area, CAD.Application.App.AW.MeasureInputTemplates.RoomAreaInputTemplate)
         If ShowFieldTotalZones Then
            .ReportItems.AddNew("Total Zones:", m_CADDocument.Zones.ActiveZones.Count.ToString, String.Empty)
         End If
      End With

      'load summary
      With table2
         ' For drawing-only designs this table stays empty, and SubReport2 shows an empty
         ' generated report.
         If m_CADDocument.DesignSettings.DrawingOnly = False Then
            'total loads
            Dim total = Units.UnitPower.Zero

            'total component losses
            Dim componentlosses = Units.UnitPower.Zero

            'infiltration
            Dim infiltration = heatlosssummary.InfiltrationLoss

            'interim loads
            Dim interim_humidtyandpiping = Units.UnitPower.Zero
            Dim interim_ducts = Units.UnitPower.Zero
            ' Central ventilation is the building's winter ventilation minus the part in
            ' non-duct-heated rooms. It is shown in the breakdown but is not added to the total.
            Dim interim_centralventilation = Units.UnitPower.Zero

            'manualj loads
            If m_CADDocument.DesignSettings.HeatlossMethodID = HeatLoss.ManualJ.ManualJ.MethodID Then
               ' Worked example with TotalLoad 50000, RadiantSystemLoss 2000, infiltration 8000,
               ' humidity+piping 1000 and ducts 3000. Manual J gives component losses of
               ' 50000-2000-8000+1000+3000=44000 and a total of 54000. Other methods give 40000
               ' and 50000.
               Dim jbuilding = m_CADDocument.JBuilding

               'ducts
               interim_ducts = jbuilding.ZoneLoad.Winter.DuctLoad_Sensible

               'central ventilation
               interim_centralventilation = jbuilding.ZoneLoad.Winter.Ventilation_Sensible - jbuilding.AllRooms.NonDuctHeatedRooms.ZoneLoad.Winter.Ventilation_Sensible

               'humidities
               interim_humidtyandpiping = jbuilding.ZoneLoad.Winter.Humidity + jbuilding.ZoneLoad.Winter.PipingLoad

               'total losses
               componentlosses = heatlosssummary.TotalLoad - heatlosssummary.RadiantSystemLoss - infiltration + interim_humidtyandpiping + interim_ducts

               'total
               total = heatlosssummary.TotalLoad + interim_humidtyandpiping + interim_ducts
            Else
               'total losses
               componentlosses = heatlosssummary.TotalLoad - heatlosssummary.RadiantSystemLoss - infiltration

               'total
               total = heatlosssummary.TotalLoad
            End If
            ' Each row is added only when its value is above zero, so zero or negative loads never
            ' print.
            If componentlosses > Units.UnitPower.Zero Then .ReportItems.AddNew("Component Losses:", componentlosses, MeasureInputTemplates.HeatLossTemplate)
            If m_CADDocument.DesignSettings.IsManualHeatloss = False Then
               If infiltration > Units.UnitPower.Zero Then .ReportItems.AddNew("Infiltration/Ventilation:", infiltration, MeasureInputTemplates.HeatLossTemplate)
            End If
            ' Radiant back losses appear in both sections: here as part of the total, and again
            ' below in the per-system breakdown.
            If heatlosssummary.RadiantSystemLoss > Units.UnitPower.Zero Then .ReportItems.AddNew("Radiant Back Losses:", heatlosssummary.RadiantSystemLoss, MeasureInputTemplates.HeatLossTemplate)
            If total > Units.UnitPower.Zero Then .ReportItems.AddNew("Total Heating Load:", total, MeasureInputTemplates.HeatLossTemplate)

            'zone heatingload summary
            .ReportItems.AddBlankRow()

            If heatlosssummary.RadiantHeatingLoadIntoRoom > Units.UnitPower.Zero Then .ReportItems.AddNew("Radiant Heating:", heatlosssummary.RadiantHeatingLoadIntoRoom, MeasureInputTemplates.HeatLossTemplate)
            If heatlosssummary.RadiantSystemLoss > Units.UnitPower.Zero Then .ReportItems.AddNew("Radiant Back Losses:", heatlosssummary.RadiantSystemLoss, MeasureInputTemplates.HeatLossTemplate)
            If heatlosssummary.BaseBoardLoad > Units.UnitPower.Zero Then .ReportItems.AddNew("Baseboard:", heatlosssummary.BaseBoardLoad, MeasureInputTemplates.HeatLossTemplate)
            If heatlosssummary.ForcedAirLoad > Units.UnitPower.Zero Then .ReportItems.AddNew("Forced Air:", heatlosssummary.ForcedAirLoad, MeasureInputTemplates.HeatLossTemplate)
            If heatlosssummary.OtherLoad > Units.UnitPower.Zero Then .ReportItems.AddNew("Other:", heatlosssummary.OtherLoad, MeasureInputTemplates.HeatLossTemplate)
            If interim_humidtyandpiping > Units.UnitPower.Zero Then .ReportItems.AddNew("Humidity & Piping Losses:", interim_humidtyandpiping, MeasureInputTemplates.HeatLossTemplate)
            If interim_ducts > Units.UnitPower.Zero Then .ReportItems.AddNew("Duct Losses:", interim_ducts, MeasureInputTemplates.HeatLossTemplate)
            If interim_centralventilation > Units.UnitPower.Zero Then .ReportItems.AddNew("Central Ventilation Load:", interim_centralventilation, MeasureInputTemplates.HeatLossTemplate)
            If total > Units.UnitPower.Zero Then .ReportItems.AddNew("Total Heating Load:", total, MeasureInputTemplates.HeatLossTemplate)
            ' The surface temperature range appears only when radiant-heated rooms exist and both
            ' the maximum and minimum are set. Its unit symbol fills the third column.
            If m_CADDocument.AllRooms.RadiantHeatedRooms.Count > 0 AndAlso (m_CADDocument.AllRooms.SurfaceTemp.Max IsNot Nothing And m_CADDocument.AllRooms.SurfaceTemp.Min IsNot Nothing) Then
               .ReportItems.AddNew("Surface Temperature:", m_CADDocument.AllRooms.SurfaceTemp.RangeText(MeasureInputTemplates.SurfaceTemperatureTemplate), MeasureInputTemplates.SurfaceTemperatureTemplate.Unit.Symbol.ToString)
            End If
         End If
      End With

      'do
      table1.DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
      ' The fonts are set before GenerateReport so that they apply to the generated cells.
      table2.DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
      ' The reports are generated only after all rows are added, and each is assigned to its own
      ' sub-report control.
      SubReport1.Report = table1.GenerateReport
      SubReport2.Report = table2.GenerateReport

   End Sub

#End Region

End Class

#End Region
