<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CSACoolingZonesReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Active Reports Designer
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents lblCoolingZonesTitle As DataDynamics.ActiveReports.Label
    Private WithEvents CoolingZonesSubReport As DataDynamics.ActiveReports.SubReport

    ''NOTE: The following procedure is required by the ActiveReports Designer
    ''It can be modified using the ActiveReports Designer.
    ''Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSACoolingZonesReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblCoolingZonesTitle = New DataDynamics.ActiveReports.Label()
        Me.CoolingZonesSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.lblCoolingZonesTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblCoolingZonesTitle, Me.CoolingZonesSubReport})
        Me.Detail1.Height = 0.4!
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
        'CoolingZonesSubReport
        '
        Me.CoolingZonesSubReport.CloseBorder = False
        Me.CoolingZonesSubReport.Height = 0.135!
        Me.CoolingZonesSubReport.Left = 0.02!
        Me.CoolingZonesSubReport.Name = "CoolingZonesSubReport"
        Me.CoolingZonesSubReport.Report = Nothing
        Me.CoolingZonesSubReport.ReportName = "Cooling Zones Table"
        Me.CoolingZonesSubReport.Top = 0.199!
        Me.CoolingZonesSubReport.Width = 9.5!
        '
        'CSACoolingZonesReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
                    "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblCoolingZonesTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

End Class
