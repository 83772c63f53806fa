<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CSAGlazingReport
Inherits DataDynamics.ActiveReports.ActiveReport

  'ActiveReport overrides dispose to clean up the component list. Do not modify this code.
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If (Not disposing) Then
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Component initialization. Do not modify this code.
  Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSAGlazingReport))
    Me.Detail1 = New DataDynamics.ActiveReports.Detail()
    Me.GlazingSubReport = New DataDynamics.ActiveReports.SubReport()
    Me.lblGlazingType = New DataDynamics.ActiveReports.Label()
    Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
    Me.lblGlazingTitle = New DataDynamics.ActiveReports.Label()
    Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
    CType(Me.lblGlazingType,System.ComponentModel.ISupportInitialize).BeginInit
    CType(Me.lblGlazingTitle,System.ComponentModel.ISupportInitialize).BeginInit
    CType(Me,System.ComponentModel.ISupportInitialize).BeginInit
    '
    'Detail1
    '
    Me.Detail1.ColumnSpacing = 0!
    Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.GlazingSubReport, Me.lblGlazingType})
    Me.Detail1.Height = 0.4498333!
    Me.Detail1.Name = "Detail1"
    '
    'GlazingSubReport
    '
    Me.GlazingSubReport.CloseBorder = false
    Me.GlazingSubReport.Height = 0.115!
    Me.GlazingSubReport.Left = 0.02!
    Me.GlazingSubReport.Name = "GlazingSubReport"
    Me.GlazingSubReport.Report = Nothing
    Me.GlazingSubReport.ReportName = "Glazing Table"
    Me.GlazingSubReport.Top = 0.259!
    Me.GlazingSubReport.Width = 9.5!
    '
    'lblGlazingType
    '
    Me.lblGlazingType.Height = 0.199!
    Me.lblGlazingType.HyperLink = Nothing
    Me.lblGlazingType.Left = 0.02!
    Me.lblGlazingType.Name = "lblGlazingType"
    Me.lblGlazingType.Style = "font-family: Arial; font-size: 9pt; font-weight: bold; ddo-char-set: 1"
    Me.lblGlazingType.Text = "Glazing Type"
    Me.lblGlazingType.Top = 0.06!
    Me.lblGlazingType.Width = 2.129!
    '
    'GroupHeader1
    '
    Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblGlazingTitle})
    Me.GroupHeader1.Height = 0.2!
    Me.GroupHeader1.Name = "GroupHeader1"
    '
    'lblGlazingTitle
    '
    Me.lblGlazingTitle.Height = 0.199!
    Me.lblGlazingTitle.HyperLink = Nothing
    Me.lblGlazingTitle.Left = 0!
    Me.lblGlazingTitle.Name = "lblGlazingTitle"
    Me.lblGlazingTitle.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
    Me.lblGlazingTitle.Text = "Glazing"
    Me.lblGlazingTitle.Top = -3.72529E-09!
    Me.lblGlazingTitle.Width = 2.16!
    '
    'GroupFooter1
    '
    Me.GroupFooter1.Height = 0!
    Me.GroupFooter1.Name = "GroupFooter1"
    '
    'CSAGlazingReport
    '
    Me.MasterReport = false
    Me.PageSettings.PaperHeight = 11!
    Me.PageSettings.PaperWidth = 8.5!
    Me.PrintWidth = 10!
    Me.Sections.Add(Me.GroupHeader1)
    Me.Sections.Add(Me.Detail1)
    Me.Sections.Add(Me.GroupFooter1)
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma"& _ 
            "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita"& _ 
            "lic", "Heading2", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
    CType(Me.lblGlazingType,System.ComponentModel.ISupportInitialize).EndInit
    CType(Me.lblGlazingTitle,System.ComponentModel.ISupportInitialize).EndInit
    CType(Me,System.ComponentModel.ISupportInitialize).EndInit

End Sub
  Private WithEvents GlazingSubReport As DataDynamics.ActiveReports.SubReport
  Private WithEvents lblGlazingType As DataDynamics.ActiveReports.Label
  Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
  Private WithEvents lblGlazingTitle As DataDynamics.ActiveReports.Label
  Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
End Class
