<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MLHeatingSystemHeaderReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

'NOTE: The following procedure is required by the ActiveReports Designer
'It can be modified using the ActiveReports Designer.
'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MLHeatingSystemHeaderReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.SubReport1 = New DataDynamics.ActiveReports.SubReport()
        Me.SubReport2 = New DataDynamics.ActiveReports.SubReport()
        Me.SubReport3 = New DataDynamics.ActiveReports.SubReport()
        Me.SubReport4 = New DataDynamics.ActiveReports.SubReport()
        Me.SubReport5 = New DataDynamics.ActiveReports.SubReport()
        Me.lblBacklossCheck = New DataDynamics.ActiveReports.Label()
        Me.lblSupplemental = New DataDynamics.ActiveReports.Label()
        CType(Me.lblBacklossCheck,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblSupplemental,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me,System.ComponentModel.ISupportInitialize).BeginInit
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.SubReport1, Me.SubReport2, Me.SubReport3, Me.lblBacklossCheck, Me.lblSupplemental, Me.SubReport4, Me.SubReport5})
        Me.Detail1.Height = 0.81!
        Me.Detail1.Name = "Detail1"
        '
        'SubReport1
        '
        Me.SubReport1.CloseBorder = false
        Me.SubReport1.Height = 0.16!
        Me.SubReport1.Left = 0!
        Me.SubReport1.Name = "SubReport1"
        Me.SubReport1.Report = Nothing
        Me.SubReport1.ReportName = "SubReport1"
        Me.SubReport1.Top = 0!
        Me.SubReport1.Width = 4.0625!
        '
        'SubReport2
        '
        Me.SubReport2.CloseBorder = false
        Me.SubReport2.Height = 0.16!
        Me.SubReport2.Left = 4.152!
        Me.SubReport2.Name = "SubReport2"
        Me.SubReport2.Report = Nothing
        Me.SubReport2.ReportName = "SubReport2"
        Me.SubReport2.Top = 0!
        Me.SubReport2.Width = 2.823001!
        '
        'SubReport3
        '
        Me.SubReport3.CloseBorder = false
        Me.SubReport3.Height = 0.16!
        Me.SubReport3.Left = 7.077!
        Me.SubReport3.Name = "SubReport3"
        Me.SubReport3.Report = Nothing
        Me.SubReport3.ReportName = "SubReport3"
        Me.SubReport3.Top = 0!
        Me.SubReport3.Width = 2.823001!
        '
        'SubReport4
        '
        Me.SubReport4.CloseBorder = false
        Me.SubReport4.Height = 0.16!
        Me.SubReport4.Left = 0!
        Me.SubReport4.Name = "SubReport4"
        Me.SubReport4.Report = Nothing
        Me.SubReport4.ReportName = "SubReport1"
        Me.SubReport4.Top = 0!
        Me.SubReport4.Width = 4.0625!
        '
        'SubReport5
        '
        Me.SubReport5.CloseBorder = false
        Me.SubReport5.Height = 0.16!
        Me.SubReport5.Left = 4.15825!
        Me.SubReport5.Name = "SubReport5"
        Me.SubReport5.Report = Nothing
        Me.SubReport5.ReportName = "SubReport2"
        Me.SubReport5.Top = 0!
        Me.SubReport5.Width = 2.823001!
        '
        'lblBacklossCheck
        '
        Me.lblBacklossCheck.Height = 0.377!
        Me.lblBacklossCheck.HyperLink = Nothing
        Me.lblBacklossCheck.Left = 0!
        Me.lblBacklossCheck.Name = "lblBacklossCheck"
        Me.lblBacklossCheck.Style = "color: Red; font-family: Arial; font-size: 8.75pt; font-weight: normal; ddo-char" & _ 
    "-set: 1"
        Me.lblBacklossCheck.Text = resources.GetString("lblBacklossCheck.Text")
        Me.lblBacklossCheck.Top = 0.39!
        Me.lblBacklossCheck.Width = 9.900001!
        '
        'lblSupplemental
        '
        Me.lblSupplemental.Height = 0.21!
        Me.lblSupplemental.HyperLink = Nothing
        Me.lblSupplemental.Left = 0!
        Me.lblSupplemental.Name = "lblSupplemental"
        Me.lblSupplemental.Style = "color: Red; font-family: Arial; font-size: 8.75pt; font-weight: normal; ddo-char" & _ 
    "-set: 1"
        Me.lblSupplemental.Text = "Note that this project has rooms that may require a supplemental heat supply to m"& _ 
    "eet the design load."
        Me.lblSupplemental.Top = 0.18!
        Me.lblSupplemental.Width = 9.9!
        '
        'MLHeatingSystemHeaderReport
        '
        Me.MasterReport = false
        Me.PageSettings.PaperHeight = 11!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: no"& _ 
            "rmal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita"& _ 
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblBacklossCheck,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblSupplemental,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me,System.ComponentModel.ISupportInitialize).EndInit

End Sub
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Friend WithEvents SubReport1 As DataDynamics.ActiveReports.SubReport
    Friend WithEvents SubReport2 As DataDynamics.ActiveReports.SubReport
    Friend WithEvents SubReport3 As DataDynamics.ActiveReports.SubReport
    Private WithEvents SubReport4 As DataDynamics.ActiveReports.SubReport
    Private WithEvents SubReport5 As DataDynamics.ActiveReports.SubReport
    Private WithEvents lblBacklossCheck As DataDynamics.ActiveReports.Label
    Private WithEvents lblSupplemental As DataDynamics.ActiveReports.Label
End Class
