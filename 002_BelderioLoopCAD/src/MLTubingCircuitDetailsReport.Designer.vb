<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class MLTubingCircuitDetailsReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Active Reports Designer
    'It can be modified using the Active Reports Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MLTubingCircuitDetailsReport))
        Me.ManifoldCircuitDetails = New DataDynamics.ActiveReports.Detail()
        Me.ManifoldCircuitDetailsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.ManifoldLabel = New DataDynamics.ActiveReports.Label()
        Me.TubingCircuitDetailsGroupHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.TitleLabel = New DataDynamics.ActiveReports.Label()
        Me.TubingCircuitDetailsGroupFooter = New DataDynamics.ActiveReports.GroupFooter()
        CType(Me.ManifoldLabel,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.TitleLabel,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me,System.ComponentModel.ISupportInitialize).BeginInit
        '
        'ManifoldCircuitDetails
        '
        Me.ManifoldCircuitDetails.ColumnSpacing = 0!
        Me.ManifoldCircuitDetails.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.ManifoldCircuitDetailsSubReport, Me.ManifoldLabel})
        Me.ManifoldCircuitDetails.Height = 0.875!
        Me.ManifoldCircuitDetails.KeepTogether = true
        Me.ManifoldCircuitDetails.Name = "ManifoldCircuitDetails"
        '
        'ManifoldCircuitDetailsSubReport
        '
        Me.ManifoldCircuitDetailsSubReport.CloseBorder = false
        Me.ManifoldCircuitDetailsSubReport.Height = 0.5!
        Me.ManifoldCircuitDetailsSubReport.Left = 0!
        Me.ManifoldCircuitDetailsSubReport.Name = "ManifoldCircuitDetailsSubReport"
        Me.ManifoldCircuitDetailsSubReport.Report = Nothing
        Me.ManifoldCircuitDetailsSubReport.ReportName = "ManifoldCircuitDetailsSubReport"
        Me.ManifoldCircuitDetailsSubReport.Top = 0.28!
        Me.ManifoldCircuitDetailsSubReport.Width = 9.9375!
        '
        'ManifoldLabel
        '
        Me.ManifoldLabel.Height = 0.1979167!
        Me.ManifoldLabel.HyperLink = Nothing
        Me.ManifoldLabel.Left = 0!
        Me.ManifoldLabel.Name = "ManifoldLabel"
        Me.ManifoldLabel.Style = "font-size: 9.75pt; font-weight: bold; ddo-char-set: 0"
        Me.ManifoldLabel.Text = "Manifold Name"
        Me.ManifoldLabel.Top = 0.0625!
        Me.ManifoldLabel.Width = 9.708!
        '
        'TubingCircuitDetailsGroupHeader
        '
        Me.TubingCircuitDetailsGroupHeader.CanShrink = true
        Me.TubingCircuitDetailsGroupHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.TitleLabel})
        Me.TubingCircuitDetailsGroupHeader.GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.FirstDetail
        Me.TubingCircuitDetailsGroupHeader.Height = 0.2291667!
        Me.TubingCircuitDetailsGroupHeader.Name = "TubingCircuitDetailsGroupHeader"
        '
        'TitleLabel
        '
        Me.TitleLabel.Height = 0.25!
        Me.TitleLabel.HyperLink = Nothing
        Me.TitleLabel.Left = 0!
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Style = "font-size: 11.25pt; font-weight: bold; ddo-char-set: 0"
        Me.TitleLabel.Text = "Tubing Circuit Details"
        Me.TitleLabel.Top = 0!
        Me.TitleLabel.Width = 9.937!
        '
        'TubingCircuitDetailsGroupFooter
        '
        Me.TubingCircuitDetailsGroupFooter.Height = 0!
        Me.TubingCircuitDetailsGroupFooter.Name = "TubingCircuitDetailsGroupFooter"
        '
        'MLTubingCircuitDetailsReport
        '
        Me.MasterReport = false
        Me.PageSettings.PaperHeight = 11!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 9.938!
        Me.Sections.Add(Me.TubingCircuitDetailsGroupHeader)
        Me.Sections.Add(Me.ManifoldCircuitDetails)
        Me.Sections.Add(Me.TubingCircuitDetailsGroupFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma"& _ 
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.ManifoldLabel,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.TitleLabel,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me,System.ComponentModel.ISupportInitialize).EndInit

End Sub
    Private WithEvents ManifoldCircuitDetails As DataDynamics.ActiveReports.Detail
    Friend WithEvents TubingCircuitDetailsGroupHeader As DataDynamics.ActiveReports.GroupHeader
    Friend WithEvents TubingCircuitDetailsGroupFooter As DataDynamics.ActiveReports.GroupFooter
    Friend WithEvents TitleLabel As DataDynamics.ActiveReports.Label
    Friend WithEvents ManifoldCircuitDetailsSubReport As DataDynamics.ActiveReports.SubReport
    Friend WithEvents ManifoldLabel As DataDynamics.ActiveReports.Label
End Class
