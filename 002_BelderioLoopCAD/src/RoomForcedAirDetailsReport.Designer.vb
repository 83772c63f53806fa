<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RoomForcedAirDetailsReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents RoomForcedAirDetailsReportDetails As DataDynamics.ActiveReports.Detail
    Friend WithEvents Label1 As DataDynamics.ActiveReports.Label
    Friend WithEvents RoomHeatingSystemInfoLeft As DataDynamics.ActiveReports.SubReport

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RoomForcedAirDetailsReport))
        Me.RoomForcedAirDetailsReportDetails = New DataDynamics.ActiveReports.Detail()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.RoomHeatingSystemInfoLeft = New DataDynamics.ActiveReports.SubReport()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'RoomForcedAirDetailsReportDetails
        '
        Me.RoomForcedAirDetailsReportDetails.ColumnSpacing = 0.0!
        Me.RoomForcedAirDetailsReportDetails.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label1, Me.RoomHeatingSystemInfoLeft})
        Me.RoomForcedAirDetailsReportDetails.Height = 0.4687501!
        Me.RoomForcedAirDetailsReportDetails.KeepTogether = True
        Me.RoomForcedAirDetailsReportDetails.Name = "RoomForcedAirDetailsReportDetails"
        '
        'Label1
        '
        Me.Label1.Height = 0.1875!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 9pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Heating System"
        Me.Label1.Top = 0.0!
        Me.Label1.Width = 4.625!
        '
        'RoomHeatingSystemInfoLeft
        '
        Me.RoomHeatingSystemInfoLeft.CloseBorder = False
        Me.RoomHeatingSystemInfoLeft.Height = 0.187!
        Me.RoomHeatingSystemInfoLeft.Left = 0.0!
        Me.RoomHeatingSystemInfoLeft.Name = "RoomHeatingSystemInfoLeft"
        Me.RoomHeatingSystemInfoLeft.Report = Nothing
        Me.RoomHeatingSystemInfoLeft.ReportName = "RoomHeatingSystemInfoLeft"
        Me.RoomHeatingSystemInfoLeft.Top = 0.25!
        Me.RoomHeatingSystemInfoLeft.Width = 4.125!
        '
        'RoomForcedAirDetailsReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 8.25!
        Me.Sections.Add(Me.RoomForcedAirDetailsReportDetails)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: " & _
                    "normal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style" & _
                    ": italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
