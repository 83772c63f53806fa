<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MJHotWaterPipingReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' NOTE: The following procedure is required by the ActiveReports Designer
            ' It can be modified using the ActiveReports Designer.
            ' Do not modify it using the code editor.
        End If
        MyBase.Dispose(disposing)
    End Sub

            Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MJHotWaterPipingReport))
            Me.Detail1 = New DataDynamics.ActiveReports.Detail
            Me.lblHotWaterPipesTitle = New DataDynamics.ActiveReports.Label
            Me.HotWaterPipesSubReport = New DataDynamics.ActiveReports.SubReport
            CType(Me.lblHotWaterPipesTitle, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
            '
            'Detail1
            '
            Me.Detail1.ColumnSpacing = 0!
            Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblHotWaterPipesTitle, Me.HotWaterPipesSubReport})
            Me.Detail1.Height = 0.3958333!
            Me.Detail1.Name = "Detail1"
            '
            'lblHotWaterPipesTitle
            '
            Me.lblHotWaterPipesTitle.Height = 0.199!
            Me.lblHotWaterPipesTitle.HyperLink = Nothing
            Me.lblHotWaterPipesTitle.Left = 0!
            Me.lblHotWaterPipesTitle.Name = "lblHotWaterPipesTitle"
            Me.lblHotWaterPipesTitle.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
            Me.lblHotWaterPipesTitle.Text = "Hot Water Pipes"
            Me.lblHotWaterPipesTitle.Top = 0!
            Me.lblHotWaterPipesTitle.Width = 2.618!
            '
            'HotWaterPipesSubReport
            '
            Me.HotWaterPipesSubReport.CloseBorder = False
            Me.HotWaterPipesSubReport.Height = 0.115!
            Me.HotWaterPipesSubReport.Left = 0.02!
            Me.HotWaterPipesSubReport.Name = "HotWaterPipesSubReport"
            Me.HotWaterPipesSubReport.Report = Nothing
            Me.HotWaterPipesSubReport.ReportName = "Hot Water Pipes Table"
            Me.HotWaterPipesSubReport.Top = 0.199!
            Me.HotWaterPipesSubReport.Width = 9.5!
            '
            'MJHotWaterPipingReport
            '
            Me.MasterReport = False
            Me.PageSettings.PaperHeight = 11.0!
            Me.PageSettings.PaperWidth = 8.5!
            Me.PrintWidth = 10.0!
            Me.Sections.Add(Me.Detail1)
            Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: no"& _
                        "rmal; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
            Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
            Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: it"& _
                        "alic", "Heading2", "Normal"))
            Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
            CType(Me.lblHotWaterPipesTitle, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

        End Sub
        Private WithEvents lblHotWaterPipesTitle As DataDynamics.ActiveReports.Label
        Private WithEvents HotWaterPipesSubReport As DataDynamics.ActiveReports.SubReport
End Class
