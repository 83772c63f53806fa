Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RoomRHDetailsReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            ' Release the designer-generated objects.
            '
        End If
        MyBase.Dispose(disposing)

    End Sub

    Private WithEvents RoomRHDetailsReportDetails As DataDynamics.ActiveReports.Detail

    ' Note: The following procedure is required by the ActiveReports Designer
    ' It can be modified using the ActiveReports Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RoomRHDetailsReport))
        Me.RoomRHDetailsReportDetails = New DataDynamics.ActiveReports.Detail()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.RoomHeatingSystemInfoLeft = New DataDynamics.ActiveReports.SubReport()
        Me.RoomHeatingSystemInfoRight = New DataDynamics.ActiveReports.SubReport()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'RoomRHDetailsReportDetails
        '
        Me.RoomRHDetailsReportDetails.ColumnSpacing = 0.0!
        Me.RoomRHDetailsReportDetails.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label1, _
                    Me.RoomHeatingSystemInfoLeft, Me.RoomHeatingSystemInfoRight})
        Me.RoomRHDetailsReportDetails.Height = 0.5000001!
        Me.RoomRHDetailsReportDetails.KeepTogether = True
        Me.RoomRHDetailsReportDetails.Name = "RoomRHDetailsReportDetails"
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
        'RoomHeatingSystemInfoRight
        '
        Me.RoomHeatingSystemInfoRight.CloseBorder = False
        Me.RoomHeatingSystemInfoRight.Height = 0.187!
        Me.RoomHeatingSystemInfoRight.Left = 4.25!
        Me.RoomHeatingSystemInfoRight.Name = "RoomHeatingSystemInfoRight"
        Me.RoomHeatingSystemInfoRight.Report = Nothing
        Me.RoomHeatingSystemInfoRight.ReportName = "RoomHeatingSystemInfoRight"
        Me.RoomHeatingSystemInfoRight.Top = 0.25!
        Me.RoomHeatingSystemInfoRight.Width = 4.0!
        '
        'RoomRHDetailsReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 8.25!
        Me.Sections.Add(Me.RoomRHDetailsReportDetails)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; " & _
                    "font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents Label1 As DataDynamics.ActiveReports.Label
    Friend WithEvents RoomHeatingSystemInfoLeft As DataDynamics.ActiveReports.SubReport
    Friend WithEvents RoomHeatingSystemInfoRight As DataDynamics.ActiveReports.SubReport
End Class
