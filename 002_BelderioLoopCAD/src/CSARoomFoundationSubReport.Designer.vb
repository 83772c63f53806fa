Partial Class CSARoomFoundationSubReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then

        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail As DataDynamics.ActiveReports.Detail

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSARoomFoundationSubReport))
        Me.Detail = New DataDynamics.ActiveReports.Detail()
        Me.lblFoundation = New DataDynamics.ActiveReports.Label()
        Me.RoomFoundationSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.FoundationLegendSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.lblFoundation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblFoundation, Me.RoomFoundationSubReport, Me.FoundationLegendSubReport})
        Me.Detail.Height = 0.6051666!
        Me.Detail.Name = "Detail"
        '
        'lblFoundation
        '
        Me.lblFoundation.Height = 0.199!
        Me.lblFoundation.HyperLink = Nothing
        Me.lblFoundation.Left = 0!
        Me.lblFoundation.Name = "lblFoundation"
        Me.lblFoundation.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
        Me.lblFoundation.Text = "Foundation"
        Me.lblFoundation.Top = 0!
        Me.lblFoundation.Width = 2.906!
        '
        'RoomFoundationSubReport
        '
        Me.RoomFoundationSubReport.CloseBorder = False
        Me.RoomFoundationSubReport.Height = 0.115!
        Me.RoomFoundationSubReport.Left = 0!
        Me.RoomFoundationSubReport.Name = "RoomFoundationSubReport"
        Me.RoomFoundationSubReport.Report = Nothing
        Me.RoomFoundationSubReport.ReportName = "Room Foundation Table"
        Me.RoomFoundationSubReport.Top = 0.199!
        Me.RoomFoundationSubReport.Width = 9.5!
        '
        'FoundationLegendSubReport
        '
        Me.FoundationLegendSubReport.CloseBorder = False
        Me.FoundationLegendSubReport.Height = 0.157!
        Me.FoundationLegendSubReport.Left = 0!
        Me.FoundationLegendSubReport.Name = "FoundationLegendSubReport"
        Me.FoundationLegendSubReport.Report = Nothing
        Me.FoundationLegendSubReport.ReportName = "Foundation Legend"
        Me.FoundationLegendSubReport.Top = 0.3439999!
        Me.FoundationLegendSubReport.Width = 9.5!
        '
        'CSARoomFoundationSubReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.Detail)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" &
            "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" &
            "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblFoundation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents lblFoundation As DataDynamics.ActiveReports.Label
    Private WithEvents RoomFoundationSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents FoundationLegendSubReport As DataDynamics.ActiveReports.SubReport
End Class
