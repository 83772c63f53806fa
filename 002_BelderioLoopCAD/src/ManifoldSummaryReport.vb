' Builds a manifold summary page whose detail band holds one subreport. When the band formats,
' GetSummaryTable builds a TableReport over the project's radiant-heating manifold summary, the
' table gets the subreport's width, and the generated report goes into the subreport. The columns
' depend on the project. Calculation columns appear only when the design is not drawing-only, and
' a fluid column appears only when there are multiple fluids. Supply/return columns appear only
' when the add-on has supply/return enabled and the document is not a Verify document. The Project
' given to the constructor is read when the band formats, not when the report is built.
Imports System.ComponentModel
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports Belderio.Reports


Public Class ManifoldSummaryReport
    Inherits ActiveReport
#Region " Designer generated code "

    '''<summary>
    '''Clean up any resources being used.
    '''</summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReport Designer
    'It can be modified using the ActiveReport Designer.
    'Do not modify it using the code editor.
    Private WithEvents ManifoldSummaryDetail As DataDynamics.ActiveReports.Detail
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ManifoldSummaryReport))
        Me.ManifoldSummaryDetail = New DataDynamics.ActiveReports.Detail
        Me.ManifoldSummaryDetailSubReport = New DataDynamics.ActiveReports.SubReport
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ManifoldSummaryDetail
        '
        Me.ManifoldSummaryDetail.ColumnSpacing = 0.0!
        Me.ManifoldSummaryDetail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ManifoldSummaryDetailSubReport})
        Me.ManifoldSummaryDetail.Height = 0.3541667!
        Me.ManifoldSummaryDetail.Name = "ManifoldSummaryDetail"
        '
        'ManifoldSummaryDetailSubReport
        '
        Me.ManifoldSummaryDetailSubReport.CloseBorder = False
        Me.ManifoldSummaryDetailSubReport.Height = 0.1985!
        Me.ManifoldSummaryDetailSubReport.Left = 0.0!
        Me.ManifoldSummaryDetailSubReport.Name = "ManifoldSummaryDetailSubReport"
        Me.ManifoldSummaryDetailSubReport.Report = Nothing
        Me.ManifoldSummaryDetailSubReport.ReportName = "ManifoldSummaryDetailSubReport"
        Me.ManifoldSummaryDetailSubReport.Top = 0.0625!
        Me.ManifoldSummaryDetailSubReport.Width = 9.938!
        '
        'ManifoldSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 9.906!
        Me.Sections.Add(Me.ManifoldSummaryDetail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" & _
                    "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents ManifoldSummaryDetailSubReport As DataDynamics.ActiveReports.SubReport
#End Region

    Protected ReadOnly Property Project As Belderio.CAD.Document.CADDocument

    Public Sub New(project As CAD.Document.CADDocument)
        MyBase.New()

        'This call is required by the Active Reports Designer.
        InitializeComponent()
        Me.Project = project
    End Sub

    Public Property ShowFieldZoneNumber As Boolean = True

    ''' <summary>
    ''' True unless the design settings mark the project drawing-only. When False, the flowrate,
    ''' fluid, head loss and temperature columns are left out.
    ''' </summary>
    Private ReadOnly Property ShowCalculations As Boolean
        Get
            Return Not Project.DesignSettings.DrawingOnly
        End Get
    End Property


    Private Sub ManifoldSummaryDetail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManifoldSummaryDetail.Format
        Dim table As TableReport = GetSummaryTable()

        ' Hands the table the subreport's width, 9.938 as laid out, before the report is generated
        ' from it.
        table.AutoSizeWidth = Me.ManifoldSummaryDetailSubReport.Width

        Me.ManifoldSummaryDetailSubReport.Report = table.GenerateReport
    End Sub

    Private Function GetSummaryTable() As TableReport
        Dim table As TableReport = ReportFunctions.FormatTableReport(New TableReport)
        With table
            .DataSource = ReportFunctions.GetRHManifoldSummary(Project)

            .AddColumn("Manifold Name", "Name", TextAlignment.Left)
            .AddColumn("Zones", "NumberOfZones", TextAlignment.Center)
            .AddColumn("Circuits", "NumberOfCircuits", TextAlignment.Center)
            If ShowCalculations Then
                .AddColumn("Flowrate", "TotalFlowrateText", TextAlignment.Center)
                If Project.RadiantHeatingSystem.WaterTempSupplies.HasMultipleFluids Then
                    .AddColumn("Fluid Type", "FluidTypeText", TextAlignment.Center)
                End If
                ' ChrW(185) is a superscript 1 that ties this header to footnote (1).
                .AddColumn("Head" & vbNewLine & "Loss" & ChrW(185), "MaxHeadLossText", TextAlignment.Center)
                .AddColumn("Required" & vbNewLine & "Temp.", "MaxRequiredTempText", TextAlignment.Center)
                .AddColumn("Supplied" & vbNewLine & "Temp.", "SuppliedTempText", TextAlignment.Center)
                .AddColumn("Temp" & vbNewLine & "Drop", "TempDropText", TextAlignment.Center)
            End If
            .AddColumn("Manifold Type", "ManifoldTypeText", TextAlignment.Center)
            .AddColumn("Control" & vbNewLine & "Type", "ControlType", TextAlignment.Center)
            .AddColumn("Actuators", "NumberOfActuators", TextAlignment.Center)
            If LoopCADAddOnBase.Instance.IsSupplyReturnEnabled And Project.DocumentType <> CAD.Document.DocumentType.Verify Then
                ' ChrW(178) is a superscript 2 that ties this header to footnote (2), which says
                ' the length is one way.
                .AddColumn("S/R" & vbNewLine & "Length" & ChrW(178), "SupplyReturnLengthText", TextAlignment.Center)
                .AddColumn("S/R" & vbNewLine & "Pipe", "SupplyReturnTubeTypeName", TextAlignment.Center)
                ' Columns are looked up by their header text, so the key must match the header
                ' exactly, including the vbNewLine.
                .Columns("S/R" & vbNewLine & "Pipe").MaximumColumnWidth = 1
                ' The footnote text follows the same test as the supply/return columns, so head
                ' loss is described as including S/R piping only when those columns are shown.
                .Footnote = "(1) Total Head loss includes manifold, circuits and supply/return piping if specified., (2) S/R Length = one way"
            Else
                .Footnote = "(1) Total Head loss includes manifold and circuit head loss"
            End If
            ' Manifold Name becomes the variable-width column, and its width is capped at 1.3 two
            ' lines below.
            .VariableWidthColumn = .Columns("Manifold Name")
            .MinimumColumnWidth = 0.1
            .Columns("Manifold Name").MaximumColumnWidth = 1.3
            .Columns("Manifold Type").MaximumColumnWidth = 1.3
            ' The Contains check matters because Fluid Type is added only inside the
            ' ShowCalculations block. A drawing-only project with multiple fluids has no such
            ' column to look up.
            If Project.RadiantHeatingSystem.WaterTempSupplies.HasMultipleFluids And .Columns.Contains("Fluid Type") Then
                .Columns("Fluid Type").MaximumColumnWidth = 0.75
            End If
            .Columns("Control" & vbNewLine & "Type").MaximumColumnWidth = 1.0
        End With
        Return table
    End Function
End Class
