<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RoomComponentLossesReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents RoomComponentLossesDetails As DataDynamics.ActiveReports.Detail

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RoomComponentLossesReport))
        Me.RoomComponentLossesDetails = New DataDynamics.ActiveReports.Detail()
        Me.Label2 = New DataDynamics.ActiveReports.Label()
        Me.ComponentLossesSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'RoomComponentLossesDetails
        '
        Me.RoomComponentLossesDetails.ColumnSpacing = 0!
        Me.RoomComponentLossesDetails.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Label2, Me.ComponentLossesSubReport})
        Me.RoomComponentLossesDetails.Height = 0.5000003!
        Me.RoomComponentLossesDetails.KeepTogether = True
        Me.RoomComponentLossesDetails.Name = "RoomComponentLossesDetails"
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-size: 9pt; font-weight: bold; ddo-char-set: 0"
        Me.Label2.Text = "Component Losses"
        Me.Label2.Top = 0!
        Me.Label2.Width = 4.625!
        '
        'ComponentLossesSubReport
        '
        Me.ComponentLossesSubReport.CanShrink = False
        Me.ComponentLossesSubReport.CloseBorder = False
        Me.ComponentLossesSubReport.Height = 0.177!
        Me.ComponentLossesSubReport.Left = 0!
        Me.ComponentLossesSubReport.Name = "ComponentLossesSubReport"
        Me.ComponentLossesSubReport.Report = Nothing
        Me.ComponentLossesSubReport.ReportName = "ComponentLossesSubReport"
        Me.ComponentLossesSubReport.Top = 0.25!
        Me.ComponentLossesSubReport.Width = 8.25!
        '
        'RoomComponentLossesReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 8.25!
        Me.Sections.Add(Me.RoomComponentLossesDetails)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: no" & _
            "rmal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents Label2 As DataDynamics.ActiveReports.Label
    Friend WithEvents ComponentLossesSubReport As DataDynamics.ActiveReports.SubReport
End Class
