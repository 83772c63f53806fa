' Builds the manifold summary table for a materials project inside a landscape-width subreport.
' The designer code creates one detail section holding a single subreport control. Each time that
' section formats, a table report is generated from the project's manifold summary data and
' assigned to the control. Two flags decide which columns appear: drawing-only projects lose the
' calculation columns, and projects with supply/return piping gain S/R columns. The project must
' be supplied to the constructor, which runs InitializeComponent before storing it.
Imports Belderio.CAD.Document
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class MLSnowmeltManifoldSummaryReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents ManifoldSummaryDetail As DataDynamics.ActiveReports.Detail
#Region "ActiveReports Designer generated code"
    ''' <summary>
    ''' Required method for ActiveReport Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MLSnowmeltManifoldSummaryReport))
        Me.ManifoldSummaryDetail = New DataDynamics.ActiveReports.Detail()
        Me.ManifoldSummaryDetailSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ManifoldSummaryDetail
        '
        Me.ManifoldSummaryDetail.ColumnSpacing = 0!
        Me.ManifoldSummaryDetail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ManifoldSummaryDetailSubReport})
        Me.ManifoldSummaryDetail.Height = 0.3958333!
        Me.ManifoldSummaryDetail.Name = "ManifoldSummaryDetail"
        '
        'ManifoldSummaryDetailSubReport
        '
        Me.ManifoldSummaryDetailSubReport.CloseBorder = False
        Me.ManifoldSummaryDetailSubReport.Height = 0.2405!
        Me.ManifoldSummaryDetailSubReport.Left = 0!
        Me.ManifoldSummaryDetailSubReport.Name = "ManifoldSummaryDetailSubReport"
        Me.ManifoldSummaryDetailSubReport.Report = Nothing
        Me.ManifoldSummaryDetailSubReport.ReportName = "ManifoldSummaryDetailSubReport"
        Me.ManifoldSummaryDetailSubReport.Top = 0.0625!
        Me.ManifoldSummaryDetailSubReport.Width = 9.938!
        '
        'MLSnowmeltManifoldSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 9.906!
        Me.Sections.Add(Me.ManifoldSummaryDetail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic",
            "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents ManifoldSummaryDetailSubReport As DataDynamics.ActiveReports.SubReport
#End Region

    ''' <summary>
    ''' Set only by the constructor; ShowCalculations and the table builder read it during
    ''' formatting.
    ''' </summary>
    Private _project As MaterialsListProject

    Protected ReadOnly Property Project As MaterialsListProject
        Get
            Return _project
        End Get
    End Property

    Public Sub New(project As MaterialsListProject)
        InitializeComponent()
        _project = project

    End Sub

    ''' <summary>
    ''' Flow, temperature and head-loss columns are shown unless the project is drawing-only.
    ''' </summary>
    Private ReadOnly Property ShowCalculations() As Boolean
        Get
            Return Not _project.Settings.DrawingOnly
        End Get
    End Property

    Private Sub ManifoldSummaryDetail_Format(sender As Object, e As System.EventArgs) Handles ManifoldSummaryDetail.Format
        ' The table is rebuilt on every format of the detail section. Its width is matched to the
        ' subreport control's width so the columns fill it.
        Dim tr As Reports.TableReport = CreateManifoldSummaryTableReport()
        tr.AutoSizeWidth = ManifoldSummaryDetailSubReport.Width
        ManifoldSummaryDetailSubReport.Report = tr.GenerateReport
    End Sub

    Private Function CreateManifoldSummaryTableReport() As Reports.TableReport
        Dim tr As Reports.TableReport = ReportFunctions.FormatTableReport(New Reports.TableReport)
        ' Read once, so the S/R columns, the S/R head-loss column and the footnote wording all
        ' follow the same answer.
        Dim isProjectSupplyReturnEnabled As Boolean = LoopCADAddOnBase.Instance().IsProjectSupplyReturnEnabled(_project)

        With tr
            .DataSource = MLReportFunctions.GetMLRHManifoldSummary(_project)

            .AddColumn("Manifold Name", "Name", DataDynamics.ActiveReports.TextAlignment.Left)
            .AddColumn("Circuits", "NumberOfCircuits", DataDynamics.ActiveReports.TextAlignment.Right)
            If ShowCalculations Then
                .AddColumn("Flowrate", "TotalFlowrateText", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Supplied" & vbNewLine & "Temp.", "HeatingSuppliedTempText", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Max Temp." & vbNewLine & "Drop", "HeatingMaxTempDropText", DataDynamics.ActiveReports.TextAlignment.Right)
            End If
            .AddColumn("Manifold Type", "ManifoldTypeText", DataDynamics.ActiveReports.TextAlignment.Right)
            If isProjectSupplyReturnEnabled Then
                .AddColumn("S/R" & vbNewLine & "Length¹", "SupplyReturnLengthText", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("S/R" & vbNewLine & "Pipe", "SupplyReturnTubeTypeName", DataDynamics.ActiveReports.TextAlignment.Right)
                ' Caps the S/R pipe name column at 1 unit of report width.
                .Columns("S/R" & vbNewLine & "Pipe").MaximumColumnWidth = 1F
            End If
            If ShowCalculations Then
                .AddColumn("Manifold\nHead Loss", "ManifoldBodyLossText", DataDynamics.ActiveReports.TextAlignment.Right)
                .AddColumn("Circuit\nHead Loss", "CircuitHeadlossText", DataDynamics.ActiveReports.TextAlignment.Right)
            End If
            ' S/R head loss is shown only when calculations are visible and supply/return is
            ' enabled.
            If ShowCalculations And isProjectSupplyReturnEnabled Then .AddColumn("S/R" & vbNewLine & "Head Loss", "SupplyReturnHeadlossText", DataDynamics.ActiveReports.TextAlignment.Right)
            If ShowCalculations Then .AddColumn("Total\nHead Loss²", "HeadlossTotalText", DataDynamics.ActiveReports.TextAlignment.Right)
            ' Manifold Name takes up the leftover width but is capped at 1.5, as is Manifold Type.
            .VariableWidthColumn = .Columns("Manifold Name")
            .MinimumColumnWidth = 0.1
            .Columns("Manifold Name").MaximumColumnWidth = 1.5F
            .Columns("Manifold Type").MaximumColumnWidth = 1.5F
            ' Footnote (1) matches the ¹ on the S/R Length header and (2) the ² on Total Head
            ' Loss. Footnote (1) is written even when the S/R columns are absent. For example, a
            ' drawing-only project without supply/return shows only Manifold Name, Circuits and
            ' Manifold Type.
            .Footnote = "(1) S/R Length = one way"
            If Not isProjectSupplyReturnEnabled Then
                .Footnote &= ", (2) Total Head loss includes manifold and circuit head loss."
            Else
                .Footnote &= ", (2) Total Head loss includes manifold, circuits and supply/return piping if specified."
            End If
        End With
        Return tr
    End Function
End Class
