' Builds a one-section ActiveReports page with a "Cooling Zones" heading, a table of cooling
' summaries for each of the building's cooling zones, and a small caption naming the load
' procedure. The constructor lays out the controls and stores the building. When the detail
' section formats, CreateCoolingZoneTable produces a TableReport, GenerateReport turns it into the
' report shown in the subreport, and the caption label is then rebuilt from the building's peak
' cooling season and room load method. Unlike the room table, the note is set on the label, not as
' a table footnote.
Imports System.Drawing
Imports Belderio.Reports
Imports DataDynamics.ActiveReports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class MJCoolingZonesTableFromBuilding
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Building passed to the constructor; read during formatting for its cooling zones, zone peak
    ''' season and room load method.
    ''' </summary>
    Private jbuilding As HeatLoss.ManualJ.JBuilding

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeReport()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJCoolingZonesTableFromBuilding))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblCoolingZonesTitle = New DataDynamics.ActiveReports.Label()
        Me.lblHZTableCaption = New DataDynamics.ActiveReports.Label()
        Me.CoolingZonesSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.lblCoolingZonesTitle,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblHZTableCaption,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me,System.ComponentModel.ISupportInitialize).BeginInit
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblCoolingZonesTitle, Me.lblHZTableCaption, Me.CoolingZonesSubReport})
        Me.Detail1.Height = 0.5624999!
        Me.Detail1.Name = "Detail1"
        '
        'lblCoolingZonesTitle
        '
        Me.lblCoolingZonesTitle.Height = 0.199!
        Me.lblCoolingZonesTitle.HyperLink = Nothing
        Me.lblCoolingZonesTitle.Left = 0!
        Me.lblCoolingZonesTitle.Name = "lblCoolingZonesTitle"
        Me.lblCoolingZonesTitle.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
        Me.lblCoolingZonesTitle.Text = "Cooling Zones"
        Me.lblCoolingZonesTitle.Top = 0!
        Me.lblCoolingZonesTitle.Width = 2.906!
        '
        'lblHZTableCaption
        '
        Me.lblHZTableCaption.Height = 0.125!
        Me.lblHZTableCaption.HyperLink = Nothing
        Me.lblHZTableCaption.Left = 0!
        Me.lblHZTableCaption.Name = "lblHZTableCaption"
        Me.lblHZTableCaption.Style = "font-size: 6.75pt; font-weight: normal; ddo-char-set: 0"
        ' Design-time placeholder; Detail1_Format replaces it once the table has been generated.
        Me.lblHZTableCaption.Text = "* Peak Load Procedure"
        Me.lblHZTableCaption.Top = 0.354!
        Me.lblHZTableCaption.Width = 2.906!
        '
        'CoolingZonesSubReport
        '
        Me.CoolingZonesSubReport.CloseBorder = false
        Me.CoolingZonesSubReport.Height = 0.135!
        Me.CoolingZonesSubReport.Left = 0.02!
        Me.CoolingZonesSubReport.Name = "CoolingZonesSubReport"
        Me.CoolingZonesSubReport.Report = Nothing
        Me.CoolingZonesSubReport.ReportName = "Cooling Zones Table"
        ' Starts under the 0.199-inch title; 0.199 + 0.135 = 0.334 leaves 0.02 inch above the
        ' caption at 0.354.
        Me.CoolingZonesSubReport.Top = 0.199!
        Me.CoolingZonesSubReport.Width = 9.5!
        '
        'MJCoolingZonesTableFromBuilding
        '
        Me.MasterReport = false
        Me.PageSettings.PaperHeight = 11!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10!
        ' The only section, so title, table and caption all print in this one band.
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma"& _ 
            "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali"& _ 
            "c", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblCoolingZonesTitle,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblHZTableCaption,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me,System.ComponentModel.ISupportInitialize).EndInit

    End Sub
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents lblCoolingZonesTitle As DataDynamics.ActiveReports.Label
    Private WithEvents lblHZTableCaption As DataDynamics.ActiveReports.Label
    Private WithEvents CoolingZonesSubReport As DataDynamics.ActiveReports.SubReport

    ''' <summary>
    ''' InitializeReport must run before the building is stored so the controls exist before any
    ''' Format event.
    ''' </summary>
    Public Sub New(ByVal building As HeatLoss.ManualJ.JBuilding)
        InitializeReport()
        jbuilding = building
    End Sub

    ''' <summary>
    ''' The order matters: the caption is set only after GenerateReport succeeds. If the table fails
    ''' to build, the exception skips the caption code, the label keeps "* Peak Load Procedure", and
    ''' the exception is swallowed.
    ''' </summary>
    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Try

            CoolingZonesSubReport.Report = CreateCoolingZoneTable().GenerateReport
            Dim footnote As String = String.Empty
            ' The asterisk appears only for a fall peak, matching the starred header. For example,
            ' a non-fall peak with the peak method gives "(Peak Load Procedure)", while fall with
            ' average gives "*Fall Season Peak (Average Load Procedure)".
            If (jbuilding.ZoneLoad.PeakCoolingSeason = HeatLoss.ManualJ.Fenestration.CoolingSeason.FallSeason) Then
                footnote = "*Fall Season Peak "
            End If
            If (jbuilding.RoomLoadMethod = HeatLoss.ManualJ.JLoadMethod.Average) Then
                footnote &= "(Average Load Procedure)"
            Else
                footnote &= "(Peak Load Procedure)"
            End If
            lblHZTableCaption.Text = footnote

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Builds the zone table from jbuilding.CoolingZones with five columns totalling 9 inches (3 +
    ''' 1.8 + 1.8 + 0.6 + 1.8), which fit under the 9.5-inch subreport. It returns Nothing on any
    ''' exception, such as a missing building or ZoneLoad.
    ''' </summary>
    Private Function CreateCoolingZoneTable() As TableReport

        Try
            ' Properties set below follow FormatTableReport, so they take precedence over whatever
            ' it set for the same ones.
            Dim t As TableReport = ReportFunctions.FormatTableReport(New TableReport)
            With t
                .DataSource = MJReportFunctions.GetJCoolingZoneSummaryList(jbuilding.CoolingZones)
                .AddColumn("Zone", 3, "Zone", TextAlignment.Left)
                .AddColumn("Area", 1.8, "Area", TextAlignment.Right)
                .AddColumn("Room Temp", 1.8, "RoomTemperature", TextAlignment.Right)
                .AddColumn("AED", 0.6, "AED", TextAlignment.Right)
                ' Only a fall-season peak stars the header, pairing it with the "*Fall Season
                ' Peak" caption text set in Detail1_Format.
                If (jbuilding.ZoneLoad.PeakCoolingSeason = HeatLoss.ManualJ.Fenestration.CoolingSeason.FallSeason) Then
                    .AddColumn("Sensible Load*", 1.8, "Sensible", TextAlignment.Right)
                Else
                    .AddColumn("Sensible Load", 1.8, "Sensible", TextAlignment.Right)
                End If
                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0
                ' Columns(0) is the Zone column added first, so zone names take the variable
                ' width.
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1
                .DefaultHeaderFont = New Font("Arial", 8, FontStyle.Bold)
                .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
            End With
            ' Handed back to Detail1_Format, which renders it with GenerateReport.
            Return t

        Catch
            Return Nothing
        End Try

    End Function


End Class
