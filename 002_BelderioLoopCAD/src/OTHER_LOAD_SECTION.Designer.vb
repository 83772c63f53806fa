Partial Class OTHER_LOAD_SECTION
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
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OTHER_LOAD_SECTION))
		Me.Detail1 = New DataDynamics.ActiveReports.Detail
		Me.lblOtherLoadTitle = New DataDynamics.ActiveReports.Label
		Me.OtherLoadsSubReport = New DataDynamics.ActiveReports.SubReport
		CType(Me.lblOtherLoadTitle, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Detail1.ColumnSpacing = 0.0!
		Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblOtherLoadTitle, Me.OtherLoadsSubReport})
		Me.Detail1.Height = 0.40625!
		Me.Detail1.Name = "Detail1"
		Me.lblOtherLoadTitle.Height = 0.199!
		Me.lblOtherLoadTitle.HyperLink = Nothing
		Me.lblOtherLoadTitle.Left = 0.0!
		Me.lblOtherLoadTitle.Name = "lblOtherLoadTitle"
		Me.lblOtherLoadTitle.Style = "font-weight: bold"
		Me.lblOtherLoadTitle.Text = "Other Loads"
		Me.lblOtherLoadTitle.Top = 0.0!
		Me.lblOtherLoadTitle.Width = 4.181!
		Me.OtherLoadsSubReport.CloseBorder = False
		Me.OtherLoadsSubReport.Height = 0.094!
		Me.OtherLoadsSubReport.Left = 0.0!
		Me.OtherLoadsSubReport.Name = "OtherLoadsSubReport"
		Me.OtherLoadsSubReport.Report = Nothing
		Me.OtherLoadsSubReport.ReportName = "Other Loads"
		Me.OtherLoadsSubReport.Top = 0.199!
		Me.OtherLoadsSubReport.Width = 4.181!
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
		CType(Me.lblOtherLoadTitle, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

	End Sub
	Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
	Private WithEvents lblOtherLoadTitle As DataDynamics.ActiveReports.Label
	Private WithEvents OtherLoadsSubReport As DataDynamics.ActiveReports.SubReport
End Class
