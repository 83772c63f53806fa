' Prints a titled table of the building's heated rooms inside a 9.5 inch sub-report. On each
' Format of the detail band, GetTable builds a table report over a summary list of the heated
' rooms and picks one of two column layouts. The generated report then becomes the sub-report's
' contents. Errors from either step reach the report engine unchanged, since both handlers only
' rethrow.
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.LoopCAD.ReportsExtension
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class CSAHeatingRoomsReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents lblHeatingRoomsTitle As DataDynamics.ActiveReports.Label
    Private WithEvents HeatingRoomsSubReport As DataDynamics.ActiveReports.SubReport
    ''' <summary>
    ''' Set by the constructor and read on every Format. GetTable dereferences it without a check,
    ''' so it must not be Nothing.
    ''' </summary>
    Private building As CSABuilding

    Public Sub New(ByVal building As CSABuilding)

        ' This call is required by the ActiveReports Designer
        InitializeComponent()

        ' Assign Entries
        Me.building = building

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "ActiveReports Designer generated code (Do not modify)"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSAHeatingRoomsReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblHeatingRoomsTitle = New DataDynamics.ActiveReports.Label()
        Me.HeatingRoomsSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.lblHeatingRoomsTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblHeatingRoomsTitle, Me.HeatingRoomsSubReport})
        Me.Detail1.Height = 0.4!
        Me.Detail1.Name = "Detail1"
        '
        'lblHeatingRoomsTitle
        '
        Me.lblHeatingRoomsTitle.Height = 0.199!
        Me.lblHeatingRoomsTitle.HyperLink = Nothing
        Me.lblHeatingRoomsTitle.Left = 0.0!
        Me.lblHeatingRoomsTitle.Name = "lblHeatingRoomsTitle"
        Me.lblHeatingRoomsTitle.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
        Me.lblHeatingRoomsTitle.Text = "Heating Rooms"
        Me.lblHeatingRoomsTitle.Top = 0.0!
        Me.lblHeatingRoomsTitle.Width = 2.504!
        '
        'HeatingRoomsSubReport
        '
        Me.HeatingRoomsSubReport.CloseBorder = False
        Me.HeatingRoomsSubReport.Height = 0.135!
        Me.HeatingRoomsSubReport.Left = 0.02!
        Me.HeatingRoomsSubReport.Name = "HeatingRoomsSubReport"
        Me.HeatingRoomsSubReport.Report = Nothing
        Me.HeatingRoomsSubReport.ReportName = "Heating Rooms Table"
        Me.HeatingRoomsSubReport.Top = 0.199!
        Me.HeatingRoomsSubReport.Width = 9.5!
        '
        'CSAHeatingRoomsReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic" &
            "", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblHeatingRoomsTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
#End Region

    ''' <summary>
    ''' If GetTable fails, the error is passed on to the caller.
    ''' </summary>
    Private Sub Detail1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Try
            Me.HeatingRoomsSubReport.Report = GetTable.GenerateReport

        Catch
            Throw
        End Try

    End Sub

    Private Function GetTable() As Belderio.Reports.TableReport
        Try

            ' The new table first passes through the shared formatting helper, and the settings
            ' below are applied on top of what that helper returns.
            Dim table As Belderio.Reports.TableReport = ReportFunctions.FormatTableReport(New Belderio.Reports.TableReport)

            With table

                .DataSource = CSAReportsData.GetCSAHeatingRoomsSummaryList(building.Rooms.HeatedRooms)
                .AddColumn("Room", 3, "Room", DataDynamics.ActiveReports.TextAlignment.Left)

                ' The air flow column is shown only when air flow calculation is enabled and at
                ' least one room is air heated or air cooled. Both layouts total 9 inches (3 + 4 ×
                ' 1.5 or 3 + 3 × 2), which fits the 9.5 inch sub-report.
                If building.CalculateAirFlowEnabled And (building.Rooms.AirCooledRooms.Count > 0 Or building.Rooms.AirHeatedRooms.Count > 0) Then
                    .AddColumn("Area", 1.5, "Area", DataDynamics.ActiveReports.TextAlignment.Right)
                    .AddColumn("Room Temp", 1.5, "RoomTemperature", DataDynamics.ActiveReports.TextAlignment.Right)
                    .AddColumn("Air Flow²", 1.5, "HeatingAirFlow", DataDynamics.ActiveReports.TextAlignment.Right)
                    .AddColumn("Total Load", 1.5, "TotalLoad", DataDynamics.ActiveReports.TextAlignment.Right)
                Else
                    .AddColumn("Area", 2, "Area", DataDynamics.ActiveReports.TextAlignment.Right)
                    .AddColumn("Room Temp", 2, "RoomTemperature", DataDynamics.ActiveReports.TextAlignment.Right)
                    .AddColumn("Total Load", 2, "TotalLoad", DataDynamics.ActiveReports.TextAlignment.Right)
                End If

                .ShowHeader = True
                .ShowFooter = False

                ' Padding, width and font settings are applied after the columns are added.
                ' Detail1_Format calls GenerateReport only after GetTable returns, so all of these
                ' settings are in place before the report is generated.
                .HorizontalPadding = 0
                ' Columns(0) is the Room column, so it must stay the first column added.
                .VariableWidthColumn = .Columns(0)
                .MinimumColumnWidth = 0.1
                .DefaultHeaderFont = New Font("Arial", 8, Drawing.FontStyle.Bold)
                .DefaultCellFont = New Font("Arial", 8, Drawing.FontStyle.Regular)

            End With

            'Return
            Return table

        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its original stack trace.
            Throw
        End Try
    End Function

End Class
