Imports Belderio.Reports
Imports DataDynamics.ActiveReports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CSACoolingRoomsReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the ActiveReports Designer
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents lblCoolingRoomsTitle As DataDynamics.ActiveReports.Label
    Private WithEvents CoolingRoomsSubReport As DataDynamics.ActiveReports.SubReport
    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSACoolingRoomsReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblCoolingRoomsTitle = New DataDynamics.ActiveReports.Label()
        Me.CoolingRoomsSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.lblCoolingRoomsTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblCoolingRoomsTitle, Me.CoolingRoomsSubReport})
        Me.Detail1.Height = 0.4!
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
        Me.CoolingRoomsSubReport.CloseBorder = False
        Me.CoolingRoomsSubReport.Height = 0.115!
        Me.CoolingRoomsSubReport.Left = 0.02!
        Me.CoolingRoomsSubReport.Name = "CoolingRoomsSubReport"
        Me.CoolingRoomsSubReport.Report = Nothing
        Me.CoolingRoomsSubReport.ReportName = "Cooling Rooms Table"
        Me.CoolingRoomsSubReport.Top = 0.199!
        Me.CoolingRoomsSubReport.Width = 9.5!
        '
        'CSACoolingRoomsReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal" & _
                    "; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblCoolingRoomsTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
