' Builds a zone heating summary page whose detail band holds one subreport. When the band formats,
' GetSummaryTable builds a TableReport over the project's zone summary list, the table gets the
' subreport's width, and the generated report goes into the subreport. The ShowField flags choose
' the optional columns. Callers set them after construction and before the report runs, because
' they are read only at format time. The flowrate, head loss and load columns also need the
' project not to be drawing-only.
Imports System.ComponentModel
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports Belderio.Reports

Public Class ZoneHeatingSummaryReport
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
    Private WithEvents ZoneHeatingSummaryDetail As DataDynamics.ActiveReports.Detail
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ZoneHeatingSummaryReport))
        Me.ZoneHeatingSummaryDetail = New DataDynamics.ActiveReports.Detail
        Me.ZoneHeatingSummaryDetailSubReport = New DataDynamics.ActiveReports.SubReport
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'ZoneHeatingSummaryDetail
        '
        Me.ZoneHeatingSummaryDetail.ColumnSpacing = 0.0!
        Me.ZoneHeatingSummaryDetail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ZoneHeatingSummaryDetailSubReport})
        Me.ZoneHeatingSummaryDetail.Height = 0.28125!
        Me.ZoneHeatingSummaryDetail.Name = "ZoneHeatingSummaryDetail"
        '
        'ZoneHeatingSummaryDetailSubReport
        '
        Me.ZoneHeatingSummaryDetailSubReport.CloseBorder = False
        Me.ZoneHeatingSummaryDetailSubReport.Height = 0.1565!
        Me.ZoneHeatingSummaryDetailSubReport.Left = 0.0!
        Me.ZoneHeatingSummaryDetailSubReport.Name = "ZoneHeatingSummaryDetailSubReport"
        Me.ZoneHeatingSummaryDetailSubReport.Report = Nothing
        Me.ZoneHeatingSummaryDetailSubReport.ReportName = "ZoneHeatingSummaryDetailSubReport"
        Me.ZoneHeatingSummaryDetailSubReport.Top = 0.0625!
        Me.ZoneHeatingSummaryDetailSubReport.Width = 9.938!
        '
        'ZoneHeatingSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 9.906!
        Me.Sections.Add(Me.ZoneHeatingSummaryDetail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" & _
                    "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents ZoneHeatingSummaryDetailSubReport As DataDynamics.ActiveReports.SubReport
#End Region

    Public Sub New(project As CAD.Document.CADDocument)
        MyBase.New()

        'This call is required by the Active Reports Designer.
        InitializeComponent()
        Me.Project = project
    End Sub

    Protected ReadOnly Property Project As Belderio.CAD.Document.CADDocument

    ''' <summary>
    ''' True unless the design settings mark the project drawing-only. When False, every ShowField
    ''' flag for flowrate, head loss and loads is ignored.
    ''' </summary>
    Private ReadOnly Property ShowCalculations As Boolean
        Get
            Return Not Project.DesignSettings.DrawingOnly
        End Get
    End Property

    ''' <summary>
    ''' By default most columns are shown. Baseboard, other and forced-air loads start hidden and
    ''' must be switched on to appear.
    ''' </summary>
    Public Property ShowFieldContruction As Boolean = True
    Public Property ShowFieldTotalTubing As Boolean = True
    Public Property ShowFieldNumberOfManifolds As Boolean = True
    Public Property ShowFieldRHLoad As Boolean = True
    Public Property ShowFieldBBLoad As Boolean = False
    Public Property ShowFieldOtherLoad As Boolean = False
    Public Property ShowFieldTotalLoad As Boolean = True
    Public Property ShowFieldRooms As Boolean = True
    Public Property ShowFieldRHCircuit As Boolean = True
    Public Property ShowFieldFlowrate As Boolean = True
    Public Property ShowFieldHeadloss As Boolean = True
    Public Property ShowFieldForcedAirLoad As Boolean = False
    Public Property ShowFieldSupplementalLoad As Boolean = True

    Private Sub ZoneHeatingSummaryDetail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoneHeatingSummaryDetail.Format
        Dim table As TableReport = GetSummaryTable()

        ' Hands the table the subreport's width, 9.938 as laid out, before the report is generated
        ' from it.
        table.AutoSizeWidth = Me.ZoneHeatingSummaryDetailSubReport.Width

        Me.ZoneHeatingSummaryDetailSubReport.Report = table.GenerateReport
    End Sub

    Private Function GetSummaryTable() As TableReport
        Dim table As TableReport = ReportFunctions.FormatTableReport(New TableReport)
        With table
            .DataSource = ReportFunctions.GetZoneSummaryList(Project)

            ' Zone #, Area and Heating Types are always added. Each AddColumn pairs a header with
            ' a property name of the zone summary items, and the header text is the key later used
            ' with Columns().
            .AddColumn("Zone #", "ZoneNumber", TextAlignment.Center)
            .AddColumn("Area", "AreaText", TextAlignment.Center)
            If ShowFieldContruction Then .AddColumn("Construction", "Construction", TextAlignment.Center)
            .AddColumn("Heating Types", "HeatingTypesText", TextAlignment.Center)
            If ShowFieldRHCircuit Then .AddColumn("RH" & vbNewLine & "Circuits", "NumCircuits", TextAlignment.Center)
            If ShowFieldTotalTubing Then .AddColumn("Total" & vbNewLine & "Tubing", "TubingLengthText", TextAlignment.Center)
            If ShowFieldNumberOfManifolds Then .AddColumn("Manifolds", "NumManifolds", TextAlignment.Center)
            If ShowCalculations Then
                If ShowFieldFlowrate Then .AddColumn("Flowrate", "FlowRateText", TextAlignment.Center)
                If ShowFieldHeadloss Then .AddColumn("Head Loss", "HeadlossText", TextAlignment.Center)
                ' The asterisk on RH Load and Zone Load points to the footnote about internal
                ' panel back loss.
                If ShowFieldRHLoad Then .AddColumn("RH Load*", "RHLoadText", TextAlignment.Center)
                If ShowFieldBBLoad Then .AddColumn("BB Load", "BaseBoardLoadText", TextAlignment.Center)
                If ShowFieldForcedAirLoad Then .AddColumn("FA Load", "ForcedAirLoadText", TextAlignment.Center)
                If ShowFieldOtherLoad Then .AddColumn("Other Load", "OtherLoadText", TextAlignment.Center)
                If ShowFieldSupplementalLoad Then .AddColumn("Supplemental", "SupplementalLoadText", TextAlignment.Center)
                If ShowFieldTotalLoad Then .AddColumn("Zone Load*", "ZoneLoadText", TextAlignment.Center)
            End If
            ' Because of the colon, both statements belong to the single-line If. The 1.5 minimum
            ' is therefore set only when the Rooms column was added. Moving it to its own line
            ' would look up a column that does not exist when ShowFieldRooms is False.
            If ShowFieldRooms Then .AddColumn("Rooms", "RoomNames", TextAlignment.Left) : .Columns("Rooms").MinimumColumnWidth = 1.5

            ' Sets a table-wide minimum of 0.1 after the columns are added. Rooms has its own
            ' minimum of 1.5, set above.
            .MinimumColumnWidth = 0.1
            ' The footnote is assigned whatever columns are chosen, including when neither starred
            ' load column is shown.
            .Footnote = "*RH Loads include internal panel back loss that may not be included in the project total."
        End With
        Return table
    End Function

End Class
