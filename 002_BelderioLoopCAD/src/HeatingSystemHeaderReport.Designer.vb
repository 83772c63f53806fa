<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HeatingSystemHeaderReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HeatingSystemHeaderReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.SubReport1 = New DataDynamics.ActiveReports.SubReport()
        Me.SubReport2 = New DataDynamics.ActiveReports.SubReport()
        Me.SubReport3 = New DataDynamics.ActiveReports.SubReport()
        Me.lblSupplemental = New DataDynamics.ActiveReports.Label()
        Me.lblBacklossCheck = New DataDynamics.ActiveReports.Label()
        CType(Me.lblSupplemental, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBacklossCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.SubReport1, Me.SubReport2, Me.SubReport3, Me.lblSupplemental, Me.lblBacklossCheck})
        Me.Detail1.Height = 0.8098333!
        Me.Detail1.Name = "Detail1"
        '
        'SubReport1
        '
        Me.SubReport1.CloseBorder = False
        Me.SubReport1.Height = 0.16!
        Me.SubReport1.Left = 0.0!
        Me.SubReport1.Name = "SubReport1"
        Me.SubReport1.Report = Nothing
        Me.SubReport1.ReportName = "SubReport1"
        Me.SubReport1.Top = 0.0!
        Me.SubReport1.Width = 4.0625!
        '
        'SubReport2
        '
        Me.SubReport2.CloseBorder = False
        Me.SubReport2.Height = 0.16!
        Me.SubReport2.Left = 4.122!
        Me.SubReport2.Name = "SubReport2"
        Me.SubReport2.Report = Nothing
        Me.SubReport2.ReportName = "SubReport2"
        Me.SubReport2.Top = 0.0!
        Me.SubReport2.Width = 2.823001!
        '
        'SubReport3
        '
        Me.SubReport3.CloseBorder = False
        Me.SubReport3.Height = 0.16!
        Me.SubReport3.Left = 7.01!
        Me.SubReport3.Name = "SubReport3"
        Me.SubReport3.Report = Nothing
        Me.SubReport3.ReportName = "SubReport3"
        Me.SubReport3.Top = 0.0!
        Me.SubReport3.Width = 2.823001!
        '
        'lblSupplemental
        '
        Me.lblSupplemental.Height = 0.2099999!
        Me.lblSupplemental.HyperLink = Nothing
        Me.lblSupplemental.Left = 0.0!
        Me.lblSupplemental.Name = "lblSupplemental"
        Me.lblSupplemental.Style = "color: Red; font-family: Arial; font-size: 9pt; font-weight: normal; ddo-char-set:" & _
    " 0"
        Me.lblSupplemental.Text = "Note that this project has rooms that may require a supplemental heat supply to m" & _
    "eet the design load."
        Me.lblSupplemental.Top = 0.18!
        Me.lblSupplemental.Width = 9.833!
        '
        'lblBacklossCheck
        '
        Me.lblBacklossCheck.Height = 0.377!
        Me.lblBacklossCheck.HyperLink = Nothing
        Me.lblBacklossCheck.Left = 0.0!
        Me.lblBacklossCheck.Name = "lblBacklossCheck"
        Me.lblBacklossCheck.Style = "color: Red; font-family: Arial; font-size: 9pt; font-weight: normal; ddo-char-set:" & _
    " 0"
        Me.lblBacklossCheck.Text = resources.GetString("lblBacklossCheck.Text")
        Me.lblBacklossCheck.Top = 0.39!
        Me.lblBacklossCheck.Width = 9.833!
        '
        'HeatingSystemHeaderReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 9.90625!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: n" & _
                    "ormal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblSupplemental, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBacklossCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Friend WithEvents SubReport1 As DataDynamics.ActiveReports.SubReport
    Friend WithEvents SubReport2 As DataDynamics.ActiveReports.SubReport
    Friend WithEvents SubReport3 As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblSupplemental As DataDynamics.ActiveReports.Label
    Private WithEvents lblBacklossCheck As DataDynamics.ActiveReports.Label
End Class
