<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DesignLocationSubReport
	Inherits DataDynamics.ActiveReports.ActiveReport
	Protected Overrides Sub Dispose(disposing As Boolean)
		If Not disposing Then
		End If
		MyBase.Dispose(disposing)
	End Sub

	#Region "ActiveReports Designer generated code"
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeReport()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DesignLocationSubReport))
		Me.Detail1 = New DataDynamics.ActiveReports.Detail
		Me.HeatingLoadSubReportLeft = New DataDynamics.ActiveReports.SubReport
		Me.lblHeaderTitle = New DataDynamics.ActiveReports.Label
		Me.lblTableSource = New DataDynamics.ActiveReports.Label
		Me.HeatingLoadSubReportRight = New DataDynamics.ActiveReports.SubReport
		Me.SpacerLabel = New DataDynamics.ActiveReports.Label
		CType(Me.lblHeaderTitle, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblTableSource, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SpacerLabel, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		'
		'Detail1
		'
		Me.Detail1.CanShrink = True
		Me.Detail1.ColumnSpacing = 0!
		Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.HeatingLoadSubReportLeft, Me.lblHeaderTitle, Me.lblTableSource, Me.HeatingLoadSubReportRight, Me.SpacerLabel})
		Me.Detail1.Height = 1.136667!
		Me.Detail1.KeepTogether = True
		Me.Detail1.Name = "Detail1"
		Me.Detail1.Visible = False
		'
		'HeatingLoadSubReportLeft
		'
		Me.HeatingLoadSubReportLeft.CloseBorder = False
		Me.HeatingLoadSubReportLeft.Height = 0.573!
		Me.HeatingLoadSubReportLeft.Left = 0!
		Me.HeatingLoadSubReportLeft.Name = "HeatingLoadSubReportLeft"
		Me.HeatingLoadSubReportLeft.Report = Nothing
		Me.HeatingLoadSubReportLeft.ReportName = "Heating Load Table"
		Me.HeatingLoadSubReportLeft.Top = 0.1989999!
		Me.HeatingLoadSubReportLeft.Width = 4.906!
		'
		'lblHeaderTitle
		'
		Me.lblHeaderTitle.Height = 0.199!
		Me.lblHeaderTitle.HyperLink = Nothing
		Me.lblHeaderTitle.Left = 0!
		Me.lblHeaderTitle.Name = "lblHeaderTitle"
		Me.lblHeaderTitle.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
		Me.lblHeaderTitle.Text = "Design Locaton"
		Me.lblHeaderTitle.Top = 0!
		Me.lblHeaderTitle.Width = 4.517999!
		'
		'lblTableSource
		'
		Me.lblTableSource.Height = 0.125!
		Me.lblTableSource.HyperLink = Nothing
		Me.lblTableSource.Left = 0!
		Me.lblTableSource.Name = "lblTableSource"
		Me.lblTableSource.Style = "font-size: 6.75pt; font-weight: normal; ddo-char-set: 0"
		Me.lblTableSource.Text = "* Custom Location"
		Me.lblTableSource.Top = 0.7919998!
		Me.lblTableSource.Width = 2.906!
		'
		'HeatingLoadSubReportRight
		'
		Me.HeatingLoadSubReportRight.CloseBorder = False
		Me.HeatingLoadSubReportRight.Height = 0.573!
		Me.HeatingLoadSubReportRight.Left = 4.979!
		Me.HeatingLoadSubReportRight.Name = "HeatingLoadSubReportRight"
		Me.HeatingLoadSubReportRight.Report = Nothing
		Me.HeatingLoadSubReportRight.ReportName = "Heating Load Table"
		Me.HeatingLoadSubReportRight.Top = 0.199!
		Me.HeatingLoadSubReportRight.Width = 4.896001!
		'
		'SpacerLabel
		'
		Me.SpacerLabel.Height = 0.125!
		Me.SpacerLabel.HyperLink = Nothing
		Me.SpacerLabel.Left = 0!
		Me.SpacerLabel.Name = "SpacerLabel"
		Me.SpacerLabel.Style = "font-size: 6.75pt; font-weight: normal; ddo-char-set: 0"
		Me.SpacerLabel.Text = ""
		Me.SpacerLabel.Top = 0.9794998!
		Me.SpacerLabel.Width = 2.906!
		'
		'DesignLocationSubReport
		'
		Me.MasterReport = False
		Me.PageSettings.PaperHeight = 11!
		Me.PageSettings.PaperWidth = 8.5!
		Me.PrintWidth = 9.999249!
		Me.Sections.Add(Me.Detail1)
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
		CType(Me.lblHeaderTitle, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lblTableSource, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SpacerLabel, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

	End Sub
	#End Region

	Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
	Private WithEvents HeatingLoadSubReportLeft As DataDynamics.ActiveReports.SubReport
	Private WithEvents lblHeaderTitle As DataDynamics.ActiveReports.Label
	Private WithEvents lblTableSource As DataDynamics.ActiveReports.Label
	Private WithEvents HeatingLoadSubReportRight As DataDynamics.ActiveReports.SubReport
	Private WithEvents SpacerLabel As DataDynamics.ActiveReports.Label
End Class
