<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RoomHeatlossDetails
    Inherits DataDynamics.ActiveReports.ActiveReport

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents RoomHeatlossDetailsInformation As DataDynamics.ActiveReports.Detail
    Friend WithEvents RoomDetailsSubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents RoomHeatingSystemSubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents RoomComponentLossesSubReport As DataDynamics.ActiveReports.SubReport

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RoomHeatlossDetails))
        Me.RoomHeatlossDetailsInformation = New DataDynamics.ActiveReports.Detail()
        Me.RoomDetailsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.RoomHeatingSystemSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.RoomComponentLossesSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'RoomHeatlossDetailsInformation
        '
        Me.RoomHeatlossDetailsInformation.ColumnSpacing = 0.0!
        Me.RoomHeatlossDetailsInformation.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.RoomDetailsSubReport, Me.RoomHeatingSystemSubReport, Me.RoomComponentLossesSubReport})
        Me.RoomHeatlossDetailsInformation.Height = 0.6041666!
        Me.RoomHeatlossDetailsInformation.Name = "RoomHeatlossDetailsInformation"
        '
        'RoomDetailsSubReport
        '
        Me.RoomDetailsSubReport.CloseBorder = False
        Me.RoomDetailsSubReport.Height = 0.1875!
        Me.RoomDetailsSubReport.Left = 0.0!
        Me.RoomDetailsSubReport.Name = "RoomDetailsSubReport"
        Me.RoomDetailsSubReport.Report = Nothing
        Me.RoomDetailsSubReport.ReportName = "RoomDetails"
        Me.RoomDetailsSubReport.Top = 0.13!
        Me.RoomDetailsSubReport.Width = 8.75!
        '
        'RoomHeatingSystemSubReport
        '
        Me.RoomHeatingSystemSubReport.CloseBorder = False
        Me.RoomHeatingSystemSubReport.Height = 0.01!
        Me.RoomHeatingSystemSubReport.Left = 0.5!
        Me.RoomHeatingSystemSubReport.Name = "RoomHeatingSystemSubReport"
        Me.RoomHeatingSystemSubReport.Report = Nothing
        Me.RoomHeatingSystemSubReport.ReportName = "RoomHeatingSystem"
        Me.RoomHeatingSystemSubReport.Top = 0.414!
        Me.RoomHeatingSystemSubReport.Width = 8.25!
        '
        'RoomComponentLossesSubReport
        '
        Me.RoomComponentLossesSubReport.CloseBorder = False
        Me.RoomComponentLossesSubReport.Height = 0.01!
        Me.RoomComponentLossesSubReport.Left = 0.5!
        Me.RoomComponentLossesSubReport.Name = "RoomComponentLossesSubReport"
        Me.RoomComponentLossesSubReport.Report = Nothing
        Me.RoomComponentLossesSubReport.ReportName = "RoomDetails"
        Me.RoomComponentLossesSubReport.Top = 0.5081251!
        Me.RoomComponentLossesSubReport.Width = 8.25!
        '
        'RoomHeatlossDetails
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 9.438!
        Me.Sections.Add(Me.RoomHeatlossDetailsInformation)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: " & _
                    "normal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style" & _
                    ": italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
