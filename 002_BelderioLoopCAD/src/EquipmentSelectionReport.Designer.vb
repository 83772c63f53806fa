Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class EquipmentSelectionReport
    Inherits Belderio.CAD.Application.MasterReportPortrait

    'Form overrides dispose to clean up the component list.
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the ActiveReports Designer
    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EquipmentSelectionReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail
        Me.EquipmentSelectionDetailSubReport = New DataDynamics.ActiveReports.SubReport
        Me.EquipmentSelectionHeader = New DataDynamics.ActiveReports.GroupHeader
        Me.HeaderSubReport = New DataDynamics.ActiveReports.SubReport
        Me.Label2 = New DataDynamics.ActiveReports.Label
        Me.LineProjInfo = New DataDynamics.ActiveReports.Line
        Me.EquipmentSelectionFooter = New DataDynamics.ActiveReports.GroupFooter
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.EquipmentSelectionDetailSubReport})
        Me.Detail1.Height = 0.5520833!
        Me.Detail1.Name = "Detail1"
        '
        'EquipmentSelectionDetailSubReport
        '
        Me.EquipmentSelectionDetailSubReport.CloseBorder = False
        Me.EquipmentSelectionDetailSubReport.Height = 0.219!
        Me.EquipmentSelectionDetailSubReport.Left = 0.0!
        Me.EquipmentSelectionDetailSubReport.Name = "EquipmentSelectionDetailSubReport"
        Me.EquipmentSelectionDetailSubReport.Report = Nothing
        Me.EquipmentSelectionDetailSubReport.ReportName = "EquipmentSelectionSubReport"
        Me.EquipmentSelectionDetailSubReport.Top = 0.1!
        Me.EquipmentSelectionDetailSubReport.Width = 7.437!
        '
        'EquipmentSelectionHeader
        '
        Me.EquipmentSelectionHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.HeaderSubReport, Me.Label2, Me.LineProjInfo})
        Me.EquipmentSelectionHeader.Height = 0.7605!
        Me.EquipmentSelectionHeader.Name = "EquipmentSelectionHeader"
        '
        'HeaderSubReport
        '
        Me.HeaderSubReport.CloseBorder = False
        Me.HeaderSubReport.Height = 0.219!
        Me.HeaderSubReport.Left = 0.01!
        Me.HeaderSubReport.Name = "HeaderSubReport"
        Me.HeaderSubReport.Report = Nothing
        Me.HeaderSubReport.ReportName = "HeaderReport"
        Me.HeaderSubReport.Top = 0.34!
        Me.HeaderSubReport.Width = 7.437!
        '
        'Label2
        '
        Me.Label2.Height = 0.1875!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 9.313226E-10!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-size: 11.25pt; font-weight: bold; ddo-char-set: 0"
        Me.Label2.Text = "Project Summary"
        Me.Label2.Top = 0.11!
        Me.Label2.Width = 2.75!
        '
        'LineProjInfo
        '
        Me.LineProjInfo.Height = 0.0!
        Me.LineProjInfo.Left = 0.0!
        Me.LineProjInfo.LineWeight = 1.0!
        Me.LineProjInfo.Name = "LineProjInfo"
        Me.LineProjInfo.Top = 0.678!
        Me.LineProjInfo.Width = 7.5625!
        Me.LineProjInfo.X1 = 7.5625!
        Me.LineProjInfo.X2 = 0.0!
        Me.LineProjInfo.Y1 = 0.678!
        Me.LineProjInfo.Y2 = 0.678!
        '
        'EquipmentSelectionFooter
        '
        Me.EquipmentSelectionFooter.Height = 0.2!
        Me.EquipmentSelectionFooter.Name = "EquipmentSelectionFooter"

        ' 
        ' EquipmentSelectionReport
        ' 
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5F
        Me.PageSettings.Margins.Left = 0.5F
        Me.PageSettings.Margins.Right = 0.5F
        Me.PageSettings.Margins.Top = 0.5F
        Me.PageSettings.PaperHeight = 11.0F
        Me.PageSettings.PaperWidth = 8.5F
        Me.Sections.Add(Me.EquipmentSelectionHeader)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.EquipmentSelectionFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" & _
            "l; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents EquipmentSelectionHeader As DataDynamics.ActiveReports.GroupHeader
    Friend WithEvents EquipmentSelectionFooter As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents HeaderSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents Label2 As DataDynamics.ActiveReports.Label
    Private WithEvents EquipmentSelectionDetailSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents LineProjInfo As DataDynamics.ActiveReports.Line
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
End Class
