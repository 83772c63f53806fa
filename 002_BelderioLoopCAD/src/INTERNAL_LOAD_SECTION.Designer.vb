Partial Class INTERNAL_LOAD_SECTION
	Inherits DataDynamics.ActiveReports.ActiveReport

	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
		End If
		MyBase.Dispose(disposing)
	End Sub

	'UWAGA: następująca procedura jest wymagana przez projektanta raportów
	'Możesz to modyfikować, używając projektanta raportów. 
	'Nie należy modyfikować za pomocą edytora kodu.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(INTERNAL_LOAD_SECTION))
		Me.Detail1 = New DataDynamics.ActiveReports.Detail
		Me.lblInternalLoadTitle = New DataDynamics.ActiveReports.Label
		Me.InternalLoad1SubReport = New DataDynamics.ActiveReports.SubReport
		Me.OtherLoadSubReport = New DataDynamics.ActiveReports.SubReport
		CType(Me.lblInternalLoadTitle, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Detail1.ColumnSpacing = 0.0!
		Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblInternalLoadTitle, Me.InternalLoad1SubReport, Me.OtherLoadSubReport})
		Me.Detail1.Height = 0.4583333!
		Me.Detail1.Name = "Detail1"
		Me.lblInternalLoadTitle.Height = 0.199!
		Me.lblInternalLoadTitle.HyperLink = Nothing
		Me.lblInternalLoadTitle.Left = 0.0!
		Me.lblInternalLoadTitle.Name = "lblInternalLoadTitle"
		Me.lblInternalLoadTitle.Style = "font-weight: bold"
		Me.lblInternalLoadTitle.Text = "Internal Loads"
		Me.lblInternalLoadTitle.Top = 1.117587E-08!
		Me.lblInternalLoadTitle.Width = 5.192!
		Me.InternalLoad1SubReport.CloseBorder = False
		Me.InternalLoad1SubReport.Height = 0.199!
		Me.InternalLoad1SubReport.Left = 0.0!
		Me.InternalLoad1SubReport.Name = "InternalLoad1SubReport"
		Me.InternalLoad1SubReport.Report = Nothing
		Me.InternalLoad1SubReport.ReportName = "Internal Load 1"
		Me.InternalLoad1SubReport.Top = 0.199!
		Me.InternalLoad1SubReport.Width = 5.192!
		Me.OtherLoadSubReport.CloseBorder = False
		Me.OtherLoadSubReport.Height = 0.398!
		Me.OtherLoadSubReport.Left = 5.442!
		Me.OtherLoadSubReport.Name = "OtherLoadSubReport"
		Me.OtherLoadSubReport.Report = Nothing
		Me.OtherLoadSubReport.ReportName = "Other Loads"
		Me.OtherLoadSubReport.Top = 0.0!
		Me.OtherLoadSubReport.Width = 3.9!
		Me.MasterReport = False
		Me.PageSettings.PaperHeight = 11.0!
		Me.PageSettings.PaperWidth = 8.5!
		Me.PrintWidth = 10.0!
		Me.Sections.Add(Me.Detail1)
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weig" & _
						"ht: normal; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-sty" & _
						"le: italic", "Heading2", "Normal"))
		Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
		CType(Me.lblInternalLoadTitle, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

	End Sub
	Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
	Private WithEvents lblInternalLoadTitle As DataDynamics.ActiveReports.Label
	Private WithEvents InternalLoad1SubReport As DataDynamics.ActiveReports.SubReport
	Private WithEvents OtherLoadSubReport As DataDynamics.ActiveReports.SubReport
End Class
