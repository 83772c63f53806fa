<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CSAOtherLoadsReport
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
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSAOtherLoadsReport))
    Me.Detail1 = New DataDynamics.ActiveReports.Detail()
    Me.lblOtherLoadTitle = New DataDynamics.ActiveReports.Label()
    Me.OtherLoadsSubReport = New DataDynamics.ActiveReports.SubReport()
    CType(Me.lblOtherLoadTitle,System.ComponentModel.ISupportInitialize).BeginInit
    CType(Me,System.ComponentModel.ISupportInitialize).BeginInit
    '
    'Detail1
    '
    Me.Detail1.ColumnSpacing = 0!
    Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblOtherLoadTitle, Me.OtherLoadsSubReport})
    Me.Detail1.Height = 0.40625!
    Me.Detail1.Name = "Detail1"
    '
    'lblOtherLoadTitle
    '
    Me.lblOtherLoadTitle.Height = 0.199!
    Me.lblOtherLoadTitle.HyperLink = Nothing
    Me.lblOtherLoadTitle.Left = 0!
    Me.lblOtherLoadTitle.Name = "lblOtherLoadTitle"
    Me.lblOtherLoadTitle.Style = "font-weight: bold"
    Me.lblOtherLoadTitle.Text = "Other Loads"
    Me.lblOtherLoadTitle.Top = 0!
    Me.lblOtherLoadTitle.Width = 4.181!
    '
    'OtherLoadsSubReport
    '
    Me.OtherLoadsSubReport.CloseBorder = false
    Me.OtherLoadsSubReport.Height = 0.094!
    Me.OtherLoadsSubReport.Left = 0!
    Me.OtherLoadsSubReport.Name = "OtherLoadsSubReport"
    Me.OtherLoadsSubReport.Report = Nothing
    Me.OtherLoadsSubReport.ReportName = "Other Loads"
    Me.OtherLoadsSubReport.Top = 0.199!
    Me.OtherLoadsSubReport.Width = 4.181!
    '
    'CSAOtherLoadsReport
    '
    Me.MasterReport = false
    Me.PageSettings.PaperHeight = 11!
    Me.PageSettings.PaperWidth = 8.5!
    Me.PrintWidth = 10!
    Me.Sections.Add(Me.Detail1)
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma"& _ 
            "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita"& _ 
            "lic", "Heading2", "Normal"))
    Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
    CType(Me.lblOtherLoadTitle,System.ComponentModel.ISupportInitialize).EndInit
    CType(Me,System.ComponentModel.ISupportInitialize).EndInit

End Sub
  Private WithEvents lblOtherLoadTitle As DataDynamics.ActiveReports.Label
  Private WithEvents OtherLoadsSubReport As DataDynamics.ActiveReports.SubReport
End Class
