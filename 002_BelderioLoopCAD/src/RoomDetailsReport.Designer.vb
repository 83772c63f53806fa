Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RoomDetailsReport
    Inherits ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            ' Release the designer-generated objects.
            '
        End If
        MyBase.Dispose(disposing)

    End Sub

    Private WithEvents RoomDetailsReportDetails As DataDynamics.ActiveReports.Detail

    ' Note: The following procedure is required by the ActiveReports Designer
    ' It can be modified using the ActiveReports Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RoomDetailsReport))
        Me.RoomDetailsReportDetails = New DataDynamics.ActiveReports.Detail()
        Me.RoomLabel = New DataDynamics.ActiveReports.Label()
        Me.RoomHeatLossInfoLeft = New DataDynamics.ActiveReports.SubReport()
        Me.RoomHeatLossInfoRight = New DataDynamics.ActiveReports.SubReport()
        CType(Me.RoomLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'RoomDetailsReportDetails
        '
        Me.RoomDetailsReportDetails.ColumnSpacing = 0.0!
        Me.RoomDetailsReportDetails.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.RoomLabel, Me.RoomHeatLossInfoLeft, Me.RoomHeatLossInfoRight})
        Me.RoomDetailsReportDetails.Height = 0.5000001!
        Me.RoomDetailsReportDetails.KeepTogether = True
        Me.RoomDetailsReportDetails.Name = "RoomDetailsReportDetails"
        '
        'RoomLabel
        '
        Me.RoomLabel.Height = 0.1875!
        Me.RoomLabel.HyperLink = Nothing
        Me.RoomLabel.Left = 0.0!
        Me.RoomLabel.Name = "RoomLabel"
        Me.RoomLabel.Style = "font-size: 9pt; font-weight: bold; ddo-char-set: 0"
        Me.RoomLabel.Text = "RoomLabel"
        Me.RoomLabel.Top = 0.0!
        Me.RoomLabel.Width = 4.625!
        '
        'RoomHeatLossInfoLeft
        '
        Me.RoomHeatLossInfoLeft.CloseBorder = False
        Me.RoomHeatLossInfoLeft.Height = 0.198!
        Me.RoomHeatLossInfoLeft.Left = 0.0!
        Me.RoomHeatLossInfoLeft.Name = "RoomHeatLossInfoLeft"
        Me.RoomHeatLossInfoLeft.Report = Nothing
        Me.RoomHeatLossInfoLeft.ReportName = "RoomHeatLossInfoLeft"
        Me.RoomHeatLossInfoLeft.Top = 0.25!
        Me.RoomHeatLossInfoLeft.Width = 4.125!
        '
        'RoomHeatLossInfoRight
        '
        Me.RoomHeatLossInfoRight.CloseBorder = False
        Me.RoomHeatLossInfoRight.Height = 0.198!
        Me.RoomHeatLossInfoRight.Left = 4.75!
        Me.RoomHeatLossInfoRight.Name = "RoomHeatLossInfoRight"
        Me.RoomHeatLossInfoRight.Report = Nothing
        Me.RoomHeatLossInfoRight.ReportName = "RoomHeatLossInfoRight"
        Me.RoomHeatLossInfoRight.Top = 0.25!
        Me.RoomHeatLossInfoRight.Width = 4.0!
        '
        'RoomDetailsReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 8.75!
        Me.Sections.Add(Me.RoomDetailsReportDetails)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; " & _
            "font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.RoomLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents RoomLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents RoomHeatLossInfoLeft As DataDynamics.ActiveReports.SubReport
    Friend WithEvents RoomHeatLossInfoRight As DataDynamics.ActiveReports.SubReport
End Class
