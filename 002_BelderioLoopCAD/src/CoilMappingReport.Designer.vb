<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CoilMappingReport
    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CoilMappingReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.CircuitsCutScheduleSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeaderLabel = New DataDynamics.ActiveReports.Label()
        Me.WarningHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.WarningImage = New DataDynamics.ActiveReports.Picture()
        Me.UnassignedLoopsWarning = New DataDynamics.ActiveReports.Label()
        Me.UnassignedItemsTextBox = New DataDynamics.ActiveReports.RichTextBox()
        Me.GroupFooter = New DataDynamics.ActiveReports.GroupFooter()
        Me.StockSummary = New DataDynamics.ActiveReports.GroupHeader()
        Me.StockSummaryLabelTitle = New DataDynamics.ActiveReports.Label()
        Me.StockSummarySubReport = New DataDynamics.ActiveReports.SubReport()
        Me.Label1 = New DataDynamics.ActiveReports.Label()
        Me.SupplyReturnSummarySR = New DataDynamics.ActiveReports.SubReport()
        Me.StockSummaryFooter = New DataDynamics.ActiveReports.GroupFooter()
        Me.CoilSummary = New DataDynamics.ActiveReports.GroupHeader()
        Me.CoilSummarySubReport = New DataDynamics.ActiveReports.SubReport()
        Me.CoilSummaryLabelTitle = New DataDynamics.ActiveReports.Label()
        Me.CoilSummaryFooter = New DataDynamics.ActiveReports.GroupFooter()
        Me.CircuitCutScheduleHeader = New DataDynamics.ActiveReports.GroupHeader()
        Me.CutScheduleLabelTitle = New DataDynamics.ActiveReports.Label()
        Me.CircuitCutScheduleFooter = New DataDynamics.ActiveReports.GroupFooter()
        Me.UnassignCircuitsSR = New DataDynamics.ActiveReports.SubReport()
        Me.UnassignedGroupHeaderLabel = New DataDynamics.ActiveReports.Label()
        Me.UnassignedImageHeader = New DataDynamics.ActiveReports.Picture()
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupHeaderLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarningImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UnassignedLoopsWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StockSummaryLabelTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CoilSummaryLabelTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CutScheduleLabelTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UnassignedGroupHeaderLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UnassignedImageHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.CircuitsCutScheduleSubReport, Me.GroupHeaderLabel})
        Me.Detail1.Height = 0.6253334!
        Me.Detail1.Name = "Detail1"
        '
        'CircuitsCutScheduleSubReport
        '
        Me.CircuitsCutScheduleSubReport.CloseBorder = False
        Me.CircuitsCutScheduleSubReport.Height = 0.229!
        Me.CircuitsCutScheduleSubReport.Left = 0.0!
        Me.CircuitsCutScheduleSubReport.Name = "CircuitsCutScheduleSubReport"
        Me.CircuitsCutScheduleSubReport.Report = Nothing
        Me.CircuitsCutScheduleSubReport.ReportName = "CutScheduleSR"
        Me.CircuitsCutScheduleSubReport.Top = 0.318!
        Me.CircuitsCutScheduleSubReport.Width = 7.438!
        '
        'GroupHeaderLabel
        '
        Me.GroupHeaderLabel.Height = 0.1875!
        Me.GroupHeaderLabel.HyperLink = Nothing
        Me.GroupHeaderLabel.Left = 0.0!
        Me.GroupHeaderLabel.MultiLine = False
        Me.GroupHeaderLabel.Name = "GroupHeaderLabel"
        Me.GroupHeaderLabel.Style = "background-color: LightGrey; font-size: 11.25pt; font-weight: bold; white-space:" &
    " nowrap; ddo-char-set: 0"
        Me.GroupHeaderLabel.Text = "GroupHeaderLabel"
        Me.GroupHeaderLabel.Top = 0.07000005!
        Me.GroupHeaderLabel.Width = 7.4375!
        '
        'WarningHeader
        '
        Me.WarningHeader.CanShrink = True
        Me.WarningHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.WarningImage, Me.UnassignedLoopsWarning, Me.UnassignedItemsTextBox})
        Me.WarningHeader.Height = 0.4791667!
        Me.WarningHeader.KeepTogether = True
        Me.WarningHeader.Name = "WarningHeader"
        '
        'WarningImage
        '
        Me.WarningImage.Height = 0.4!
        Me.WarningImage.HyperLink = Nothing
        Me.WarningImage.ImageData = CType(resources.GetObject("WarningImage.ImageData"), System.IO.Stream)
        Me.WarningImage.Left = 0.0!
        Me.WarningImage.Name = "WarningImage"
        Me.WarningImage.SizeMode = DataDynamics.ActiveReports.SizeModes.Stretch
        Me.WarningImage.Top = 0.06!
        Me.WarningImage.Width = 0.4!
        '
        'UnassignedLoopsWarning
        '
        Me.UnassignedLoopsWarning.Height = 0.2!
        Me.UnassignedLoopsWarning.HyperLink = Nothing
        Me.UnassignedLoopsWarning.Left = 0.48!
        Me.UnassignedLoopsWarning.Name = "UnassignedLoopsWarning"
        Me.UnassignedLoopsWarning.Style = "font-size: 11.25pt; font-weight: bold"
        Me.UnassignedLoopsWarning.Text = "Warnings"
        Me.UnassignedLoopsWarning.Top = 0.06!
        Me.UnassignedLoopsWarning.Width = 6.957!
        '
        'UnassignedItemsTextBox
        '
        Me.UnassignedItemsTextBox.AutoReplaceFields = True
        Me.UnassignedItemsTextBox.CanShrink = True
        Me.UnassignedItemsTextBox.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.UnassignedItemsTextBox.Height = 0.1800001!
        Me.UnassignedItemsTextBox.Left = 0.48!
        Me.UnassignedItemsTextBox.Name = "UnassignedItemsTextBox"
        Me.UnassignedItemsTextBox.RTF = resources.GetString("UnassignedItemsTextBox.RTF")
        Me.UnassignedItemsTextBox.Top = 0.28!
        Me.UnassignedItemsTextBox.Width = 6.957!
        '
        'GroupFooter
        '
        Me.GroupFooter.CanShrink = True
        Me.GroupFooter.Height = 0.0!
        Me.GroupFooter.Name = "GroupFooter"
        Me.GroupFooter.Visible = False
        '
        'StockSummary
        '
        Me.StockSummary.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.StockSummaryLabelTitle, Me.StockSummarySubReport, Me.Label1, Me.SupplyReturnSummarySR})
        Me.StockSummary.Height = 0.9895002!
        Me.StockSummary.Name = "StockSummary"
        '
        'StockSummaryLabelTitle
        '
        Me.StockSummaryLabelTitle.Height = 0.2!
        Me.StockSummaryLabelTitle.HyperLink = Nothing
        Me.StockSummaryLabelTitle.Left = 0.0!
        Me.StockSummaryLabelTitle.Name = "StockSummaryLabelTitle"
        Me.StockSummaryLabelTitle.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.StockSummaryLabelTitle.Text = "Circuit Stock Summary"
        Me.StockSummaryLabelTitle.Top = 0.02!
        Me.StockSummaryLabelTitle.Width = 7.4375!
        '
        'StockSummarySubReport
        '
        Me.StockSummarySubReport.CloseBorder = False
        Me.StockSummarySubReport.Height = 0.167!
        Me.StockSummarySubReport.Left = 0.0!
        Me.StockSummarySubReport.Name = "StockSummarySubReport"
        Me.StockSummarySubReport.Report = Nothing
        Me.StockSummarySubReport.ReportName = "StockSummarySR"
        Me.StockSummarySubReport.Top = 0.2800003!
        Me.StockSummarySubReport.Width = 7.4375!
        '
        'Label1
        '
        Me.Label1.Height = 0.2!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 0.0!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.Label1.Text = "Supply/Return Stock Summary"
        Me.Label1.Top = 0.53!
        Me.Label1.Width = 7.4375!
        '
        'SupplyReturnSummarySR
        '
        Me.SupplyReturnSummarySR.CloseBorder = False
        Me.SupplyReturnSummarySR.Height = 0.167!
        Me.SupplyReturnSummarySR.Left = 0.0!
        Me.SupplyReturnSummarySR.Name = "SupplyReturnSummarySR"
        Me.SupplyReturnSummarySR.Report = Nothing
        Me.SupplyReturnSummarySR.ReportName = "StockSummarySR"
        Me.SupplyReturnSummarySR.Top = 0.7899998!
        Me.SupplyReturnSummarySR.Width = 7.4375!
        '
        'StockSummaryFooter
        '
        Me.StockSummaryFooter.CanShrink = True
        Me.StockSummaryFooter.Height = 0.0!
        Me.StockSummaryFooter.Name = "StockSummaryFooter"
        Me.StockSummaryFooter.Visible = False
        '
        'CoilSummary
        '
        Me.CoilSummary.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.CoilSummarySubReport, Me.CoilSummaryLabelTitle})
        Me.CoilSummary.Height = 0.5519998!
        Me.CoilSummary.Name = "CoilSummary"
        '
        'CoilSummarySubReport
        '
        Me.CoilSummarySubReport.CloseBorder = False
        Me.CoilSummarySubReport.Height = 0.167!
        Me.CoilSummarySubReport.Left = 0.0!
        Me.CoilSummarySubReport.Name = "CoilSummarySubReport"
        Me.CoilSummarySubReport.Report = Nothing
        Me.CoilSummarySubReport.ReportName = "CoilSummarySR"
        Me.CoilSummarySubReport.Top = 0.3499999!
        Me.CoilSummarySubReport.Width = 7.4375!
        '
        'CoilSummaryLabelTitle
        '
        Me.CoilSummaryLabelTitle.Height = 0.2!
        Me.CoilSummaryLabelTitle.HyperLink = Nothing
        Me.CoilSummaryLabelTitle.Left = 0.0!
        Me.CoilSummaryLabelTitle.Name = "CoilSummaryLabelTitle"
        Me.CoilSummaryLabelTitle.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.CoilSummaryLabelTitle.Text = "Coil Summary"
        Me.CoilSummaryLabelTitle.Top = 0.09!
        Me.CoilSummaryLabelTitle.Width = 7.4375!
        '
        'CoilSummaryFooter
        '
        Me.CoilSummaryFooter.CanShrink = True
        Me.CoilSummaryFooter.Height = 0.0!
        Me.CoilSummaryFooter.Name = "CoilSummaryFooter"
        Me.CoilSummaryFooter.Visible = False
        '
        'CircuitCutScheduleHeader
        '
        Me.CircuitCutScheduleHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.CutScheduleLabelTitle})
        Me.CircuitCutScheduleHeader.Height = 0.3125!
        Me.CircuitCutScheduleHeader.Name = "CircuitCutScheduleHeader"
        '
        'CutScheduleLabelTitle
        '
        Me.CutScheduleLabelTitle.Height = 0.2!
        Me.CutScheduleLabelTitle.HyperLink = Nothing
        Me.CutScheduleLabelTitle.Left = 0.0!
        Me.CutScheduleLabelTitle.Name = "CutScheduleLabelTitle"
        Me.CutScheduleLabelTitle.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.CutScheduleLabelTitle.Text = "Circuits Cut Schedule"
        Me.CutScheduleLabelTitle.Top = 0.1!
        Me.CutScheduleLabelTitle.Width = 7.4375!
        '
        'CircuitCutScheduleFooter
        '
        Me.CircuitCutScheduleFooter.CanShrink = True
        Me.CircuitCutScheduleFooter.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.UnassignCircuitsSR, Me.UnassignedGroupHeaderLabel, Me.UnassignedImageHeader})
        Me.CircuitCutScheduleFooter.Height = 0.5190001!
        Me.CircuitCutScheduleFooter.Name = "CircuitCutScheduleFooter"
        '
        'UnassignCircuitsSR
        '
        Me.UnassignCircuitsSR.CloseBorder = False
        Me.UnassignCircuitsSR.Height = 0.167!
        Me.UnassignCircuitsSR.Left = 0.0!
        Me.UnassignCircuitsSR.Name = "UnassignCircuitsSR"
        Me.UnassignCircuitsSR.Report = Nothing
        Me.UnassignCircuitsSR.ReportName = "CutScheduleUnassignedSR"
        Me.UnassignCircuitsSR.Top = 0.287!
        Me.UnassignCircuitsSR.Width = 7.438!
        '
        'UnassignedGroupHeaderLabel
        '
        Me.UnassignedGroupHeaderLabel.Height = 0.1875!
        Me.UnassignedGroupHeaderLabel.HyperLink = Nothing
        Me.UnassignedGroupHeaderLabel.Left = 0.188!
        Me.UnassignedGroupHeaderLabel.MultiLine = False
        Me.UnassignedGroupHeaderLabel.Name = "UnassignedGroupHeaderLabel"
        Me.UnassignedGroupHeaderLabel.Style = "background-color: LightGrey; font-size: 11.25pt; font-weight: bold; white-space:" &
    " nowrap; ddo-char-set: 0"
        Me.UnassignedGroupHeaderLabel.Text = "Unassigned Circuits"
        Me.UnassignedGroupHeaderLabel.Top = 0.05999994!
        Me.UnassignedGroupHeaderLabel.Width = 7.249!
        '
        'UnassignedImageHeader
        '
        Me.UnassignedImageHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.UnassignedImageHeader.Height = 0.188!
        Me.UnassignedImageHeader.HyperLink = Nothing
        Me.UnassignedImageHeader.ImageData = CType(resources.GetObject("UnassignedImageHeader.ImageData"), System.IO.Stream)
        Me.UnassignedImageHeader.Left = 0.0!
        Me.UnassignedImageHeader.Name = "UnassignedImageHeader"
        Me.UnassignedImageHeader.SizeMode = DataDynamics.ActiveReports.SizeModes.Stretch
        Me.UnassignedImageHeader.Top = 0.05999994!
        Me.UnassignedImageHeader.Width = 0.188!
        '
        'CoilMappingReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 7.49!
        Me.Sections.Add(Me.WarningHeader)
        Me.Sections.Add(Me.StockSummary)
        Me.Sections.Add(Me.CoilSummary)
        Me.Sections.Add(Me.CircuitCutScheduleHeader)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.CircuitCutScheduleFooter)
        Me.Sections.Add(Me.CoilSummaryFooter)
        Me.Sections.Add(Me.StockSummaryFooter)
        Me.Sections.Add(Me.GroupFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.PageFooterLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupHeaderLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarningImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UnassignedLoopsWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StockSummaryLabelTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CoilSummaryLabelTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CutScheduleLabelTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UnassignedGroupHeaderLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UnassignedImageHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter
    Private WithEvents WarningHeader As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents WarningImage As DataDynamics.ActiveReports.Picture
    Private WithEvents UnassignedLoopsWarning As DataDynamics.ActiveReports.Label
    Private WithEvents UnassignedItemsTextBox As DataDynamics.ActiveReports.RichTextBox
    Private WithEvents GroupFooter As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents StockSummary As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents StockSummaryFooter As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents StockSummaryLabelTitle As DataDynamics.ActiveReports.Label
    Private WithEvents StockSummarySubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents CoilSummary As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents CoilSummarySubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents CoilSummaryLabelTitle As DataDynamics.ActiveReports.Label
    Private WithEvents CoilSummaryFooter As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents CircuitCutScheduleHeader As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents CircuitCutScheduleFooter As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents UnassignCircuitsSR As DataDynamics.ActiveReports.SubReport
    Private WithEvents UnassignedGroupHeaderLabel As DataDynamics.ActiveReports.Label
    Private WithEvents UnassignedImageHeader As DataDynamics.ActiveReports.Picture
    Private WithEvents CircuitsCutScheduleSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupHeaderLabel As DataDynamics.ActiveReports.Label
    Private WithEvents CutScheduleLabelTitle As DataDynamics.ActiveReports.Label
    Private WithEvents Label1 As DataDynamics.ActiveReports.Label
    Private WithEvents SupplyReturnSummarySR As DataDynamics.ActiveReports.SubReport
End Class
