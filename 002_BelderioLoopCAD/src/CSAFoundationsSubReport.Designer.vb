<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CSAFoundationsSubReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'ActiveReport overrides dispose to clean up the component list. 
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Do not add Dispose here for the Sections. The base class Dispose will handle them.
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "ActiveReports Designer generated code"
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
	Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
	Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
	Private WithEvents FoundationSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents FoundationLegendSubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents lblConstructionType As DataDynamics.ActiveReports.Label
	
	'NOTE: The following procedure is required by the ActiveReports Designer
	'It can be modified using the ActiveReports Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeReport()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSAFoundationsSubReport))
		Me.Detail1 = New DataDynamics.ActiveReports.Detail()
		Me.FoundationSubReport = New DataDynamics.ActiveReports.SubReport()
		Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
		Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
		Me.FoundationLegendSubReport = New DataDynamics.ActiveReports.SubReport()
		Me.lblConstructionType = New DataDynamics.ActiveReports.Label()
		CType(Me.lblConstructionType, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		'
		'Detail1
		'
		Me.Detail1.ColumnSpacing = 0!
		Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.FoundationSubReport, Me.lblConstructionType})
		Me.Detail1.Height = 0.4275!
		Me.Detail1.KeepTogether = True
		Me.Detail1.Name = "Detail1"
		'
		'FoundationSubReport
		'
		Me.FoundationSubReport.CloseBorder = False
		Me.FoundationSubReport.Height = 0.157!
		Me.FoundationSubReport.Left = 0.0!
		Me.FoundationSubReport.Name = "FoundationSubReport"
		Me.FoundationSubReport.Report = Nothing
		Me.FoundationSubReport.ReportName = "Foundation Sub Report"
		Me.FoundationSubReport.Top = 0.199!
		Me.FoundationSubReport.Width = 9.5!
		'
		'GroupHeader1
		'
		Me.GroupHeader1.Height = 0.0!
		Me.GroupHeader1.Name = "GroupHeader1"
		'
		'GroupFooter1
		'
		Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.FoundationLegendSubReport})
		Me.GroupFooter1.Height = 0.32275!
		Me.GroupFooter1.Name = "GroupFooter1"
		'
		'FoundationLegendSubReport
		'
		Me.FoundationLegendSubReport.CloseBorder = False
		Me.FoundationLegendSubReport.Height = 0.157!
		Me.FoundationLegendSubReport.Left = 0.0!
		Me.FoundationLegendSubReport.Name = "FoundationLegendSubReport"
		Me.FoundationLegendSubReport.Report = Nothing
		Me.FoundationLegendSubReport.ReportName = "Foundation Legend"
		Me.FoundationLegendSubReport.Top = 0.1!
		Me.FoundationLegendSubReport.Width = 9.5!
		'
		'lblConstructionType
		'
		Me.lblConstructionType.Height = 0.199!
		Me.lblConstructionType.HyperLink = Nothing
		Me.lblConstructionType.Left = 0.0!
		Me.lblConstructionType.Name = "lblConstructionType"
		Me.lblConstructionType.Style = "font-family: Arial; font-size: 9pt; font-weight: bold; ddo-char-set: 1"
		Me.lblConstructionType.Text = "Foundations"
		Me.lblConstructionType.Top = 0.0!
		Me.lblConstructionType.Width = 2.16!
		'
		'CSAFoundationsSubReport
		'
		Me.MasterReport = False
		Me.PageSettings.PaperHeight = 11.0!
		Me.PageSettings.PaperWidth = 8.5!
		Me.PrintWidth = 10.0!
		Me.Sections.Add(Me.GroupHeader1)
		Me.Sections.Add(Me.Detail1)
		Me.Sections.Add(Me.GroupFooter1)
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; " &
            "font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
		CType(Me.lblConstructionType, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

	End Sub
	
#End Region
End Class
