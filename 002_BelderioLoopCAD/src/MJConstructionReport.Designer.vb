<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MJConstructionReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReport overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the ActiveReports Designer.

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeReport()
        Dim resources As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(GetType(MJConstructionReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblConstructionType = New DataDynamics.ActiveReports.Label()
        Me.ConstructionSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
        Me.lblConstructionTitle = New DataDynamics.ActiveReports.Label()
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
        CType(Me.lblConstructionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblConstructionTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblConstructionType, Me.ConstructionSubReport})
        Me.Detail1.Height = 0.4895833!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'lblConstructionType
        '
        Me.lblConstructionType.Height = 0.199!
        Me.lblConstructionType.HyperLink = Nothing
        Me.lblConstructionType.Left = 0.02!
        Me.lblConstructionType.Name = "lblConstructionType"
        Me.lblConstructionType.Style = "font-family: Arial; font-size: 9pt; font-weight: bold; ddo-char-set: 1"
        Me.lblConstructionType.Text = "Construction Type"
        Me.lblConstructionType.Top = 0.06!
        Me.lblConstructionType.Width = 2.16!
        '
        'ConstructionSubReport
        '
        Me.ConstructionSubReport.CloseBorder = False
        Me.ConstructionSubReport.Height = 0.157!
        Me.ConstructionSubReport.Left = 0.02!
        Me.ConstructionSubReport.Name = "ConstructionSubReport"
        Me.ConstructionSubReport.Report = Nothing
        Me.ConstructionSubReport.ReportName = "Construction Table"
        Me.ConstructionSubReport.Top = 0.259!
        Me.ConstructionSubReport.Width = 9.5!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblConstructionTitle})
        Me.GroupHeader1.GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.All
        Me.GroupHeader1.Height = 0.2!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'lblConstructionTitle
        '
        Me.lblConstructionTitle.Height = 0.199!
        Me.lblConstructionTitle.HyperLink = Nothing
        Me.lblConstructionTitle.Left = 0.0!
        Me.lblConstructionTitle.Name = "lblConstructionTitle"
        Me.lblConstructionTitle.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
        Me.lblConstructionTitle.Text = "Constructions"
        Me.lblConstructionTitle.Top = 0.0!
        Me.lblConstructionTitle.Width = 2.16!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Height = 0.0!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'MJLoadSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; fo" &
            "nt-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblConstructionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblConstructionTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents lblConstructionType As DataDynamics.ActiveReports.Label
    Private WithEvents lblConstructionTitle As DataDynamics.ActiveReports.Label
End Class
