' Builds a one-section ActiveReports page with a "Cooling Rooms" heading, a table of per-room
' cooling summaries for a Manual J building, and a small caption. The constructor lays out the
' controls and keeps the building. When the detail section formats, CreateCoolingRoomTable builds
' a TableReport, GenerateReport renders it, and the result goes into the subreport slot. Rows come
' from the building's cooled rooms, and the table's own footnote is built from the building's peak
' cooling season and room load method, so the building must be set before the report runs.
Imports System.Drawing
Imports Belderio.Reports
Imports DataDynamics.ActiveReports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class MJCoolingRoomsTableFromBuilding
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Building passed to the constructor; it is read only when the detail section formats, for its
    ''' cooled rooms, zone peak season and room load method.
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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJCoolingRoomsTableFromBuilding))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblCoolingRoomsTitle = New DataDynamics.ActiveReports.Label()
        Me.CoolingRoomsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.lblHRTableCaption = New DataDynamics.ActiveReports.Label()
        CType(Me.lblCoolingRoomsTitle,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblHRTableCaption,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me,System.ComponentModel.ISupportInitialize).BeginInit
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblCoolingRoomsTitle, Me.CoolingRoomsSubReport, Me.lblHRTableCaption})
        Me.Detail1.Height = 0.5312499!
        Me.Detail1.Name = "Detail1"
        '
        'lblCoolingRoomsTitle
        '
        Me.lblCoolingRoomsTitle.Height = 0.199!
        Me.lblCoolingRoomsTitle.HyperLink = Nothing
        Me.lblCoolingRoomsTitle.Left = 0!
        Me.lblCoolingRoomsTitle.Name = "lblCoolingRoomsTitle"
        Me.lblCoolingRoomsTitle.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
        Me.lblCoolingRoomsTitle.Text = "Cooling Rooms"
        Me.lblCoolingRoomsTitle.Top = 0!
        Me.lblCoolingRoomsTitle.Width = 2.906!
        '
        'CoolingRoomsSubReport
        '
        Me.CoolingRoomsSubReport.CloseBorder = false
        Me.CoolingRoomsSubReport.Height = 0.115!
        Me.CoolingRoomsSubReport.Left = 0.02!
        Me.CoolingRoomsSubReport.Name = "CoolingRoomsSubReport"
        ' Empty at design time; Detail1_Format assigns the generated table report here on each
        ' format.
        Me.CoolingRoomsSubReport.Report = Nothing
        Me.CoolingRoomsSubReport.ReportName = "Cooling Rooms Table"
        ' The subreport starts right under the 0.199-inch title, and 0.199 + 0.115 = 0.314 leaves
        ' a 0.02-inch gap above the caption at 0.334.
        Me.CoolingRoomsSubReport.Top = 0.199!
        Me.CoolingRoomsSubReport.Width = 9.5!
        '
        'lblHRTableCaption
        '
        Me.lblHRTableCaption.Height = 0.125!
        Me.lblHRTableCaption.HyperLink = Nothing
        Me.lblHRTableCaption.Left = 0!
        Me.lblHRTableCaption.Name = "lblHRTableCaption"
        Me.lblHRTableCaption.Style = "font-size: 6.75pt; font-weight: normal; ddo-char-set: 0"
        Me.lblHRTableCaption.Text = "* Peak Load Procedure"
        Me.lblHRTableCaption.Top = 0.334!
        Me.lblHRTableCaption.Width = 2.906!
        '
        'MJCoolingRoomsTableFromBuilding
        '
        Me.MasterReport = false
        Me.PageSettings.PaperHeight = 11!
        Me.PageSettings.PaperWidth = 8.5!
        ' The 9.5-inch subreport at a 0.02-inch offset ends at 9.52 inches, inside this 10-inch
        ' print width.
        Me.PrintWidth = 10!
        ' Detail1 is the only section added, so the whole report is this one band holding the
        ' title, subreport and caption.
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma"& _ 
            "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: itali"& _ 
            "c", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblCoolingRoomsTitle,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblHRTableCaption,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me,System.ComponentModel.ISupportInitialize).EndInit

    End Sub
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents lblCoolingRoomsTitle As DataDynamics.ActiveReports.Label
    Private WithEvents CoolingRoomsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblHRTableCaption As DataDynamics.ActiveReports.Label

    ''' <summary>
    ''' InitializeReport must run first so the controls exist before any Format event; the building
    ''' is only stored, and nothing is computed until the report runs.
    ''' </summary>
    Public Sub New(ByVal building As HeatLoss.ManualJ.JBuilding)
        InitializeReport()
        jbuilding = building
    End Sub

    ''' <summary>
    ''' Runs each time Detail1 is laid out. It sets the caption to an empty string, replacing the
    ''' designer's "* Peak Load Procedure", because the explanatory note travels in the table's own
    ''' Footnote instead. Any exception is caught and ignored, including one from calling
    ''' GenerateReport when CreateCoolingRoomTable returns Nothing, and the section then prints
    ''' without a table.
    ''' </summary>
    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Try

            CoolingRoomsSubReport.Report = CreateCoolingRoomTable().GenerateReport
            Dim footnote As String = String.Empty
            lblHRTableCaption.Text = footnote

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a TableReport over the summaries of jbuilding.AllRooms.CooledRooms with five columns
    ''' whose widths total 9 inches (3 + 1.8 + 1.8 + 0.6 + 1.8), plus a footnote on how the loads
    ''' were computed. It returns Nothing if anything throws, for example when jbuilding or its
    ''' ZoneLoad is Nothing.
    ''' </summary>
    Private Function CreateCoolingRoomTable() As TableReport

        Try
            ' The properties below are set after FormatTableReport returns, so they win over
            ' anything it set for the same properties.
            Dim t As TableReport = ReportFunctions.FormatTableReport(New TableReport)
            With t

                .DataSource = MJReportFunctions.GetJCoolingRoomsSummaryList(jbuilding.AllRooms.CooledRooms)
                .AddColumn("Room", 3, "Room", TextAlignment.Left)
                .AddColumn("Area", 1.8, "Area", TextAlignment.Right)
                .AddColumn("Room Temp", 1.8, "RoomTemperature", TextAlignment.Right)
                .AddColumn("AED", 0.6, "AED", TextAlignment.Right)
                ' Both branches add the same starred header, so the Sensible Load column points to
                ' the footnote whatever the peak season.
                If (jbuilding.ZoneLoad.PeakCoolingSeason = HeatLoss.ManualJ.Fenestration.CoolingSeason.FallSeason) Then
                    .AddColumn("Sensible Load*", 1.8, "Sensible", TextAlignment.Right)
                Else
                    .AddColumn("Sensible Load*", 1.8, "Sensible", TextAlignment.Right)
                End If
                .ShowHeader = True
                .ShowFooter = False
                .HorizontalPadding = 0
                ' Columns(0) is the Room column added first, so the room names get the variable
                ' width.
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1
                .DefaultHeaderFont = New Font("Arial", 8, FontStyle.Bold)
                .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
                ' Traced example: with a fall peak and the average method, the note reads "* Fall
                ' Season Peak (Average Load Procedure)  The sum of room loads..." with two spaces
                ' before "The", because each fragment ends in a space and the last one also begins
                ' with one.
                Dim footnote As String = "* "
                If (jbuilding.ZoneLoad.PeakCoolingSeason = HeatLoss.ManualJ.Fenestration.CoolingSeason.FallSeason) Then
                    footnote &= "Fall Season Peak "
                End If
                If (jbuilding.RoomLoadMethod = HeatLoss.ManualJ.JLoadMethod.Average) Then
                    footnote &= "(Average Load Procedure) "
                Else
                    footnote &= "(Peak Load Procedure) "
                End If
                footnote &= " The sum of room loads may not equal the project total due to " & _
                            "variations in solar gain and system loads."
                .Footnote = footnote

            End With
            ' Handed back to Detail1_Format, which calls GenerateReport on it.
            Return t

        Catch
            Return Nothing
        End Try

    End Function

End Class
