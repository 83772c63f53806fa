<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HeatingRoomsSummaryReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    'IMPORTANT: The following procedure is required by the ActiveReports Designer
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not disposing Then
        ' Add code to dispose of unmanaged resources
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(HeatingRoomsSummaryReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail
        Me.lblHeatingRoomsTitle = New DataDynamics.ActiveReports.Label
        Me.HeatingRoomsSubReport = New DataDynamics.ActiveReports.SubReport
        CType(Me.lblHeatingRoomsTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0.0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblHeatingRoomsTitle, Me.HeatingRoomsSubReport})
        Me.Detail1.Height = 0.3958333!
        Me.Detail1.Name = "Detail1"
        '
        'lblHeatingRoomsTitle
        '
        Me.lblHeatingRoomsTitle.Height = 0.199!
        Me.lblHeatingRoomsTitle.HyperLink = Nothing
        Me.lblHeatingRoomsTitle.Left = 0.0!
        Me.lblHeatingRoomsTitle.Name = "lblHeatingRoomsTitle"
        Me.lblHeatingRoomsTitle.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
        Me.lblHeatingRoomsTitle.Text = "Heating Rooms"
        Me.lblHeatingRoomsTitle.Top = 0.0!
        Me.lblHeatingRoomsTitle.Width = 2.504!
        '
        'HeatingRoomsSubReport
        '
        Me.HeatingRoomsSubReport.CloseBorder = False
        Me.HeatingRoomsSubReport.Height = 0.135!
        Me.HeatingRoomsSubReport.Left = 0.02!
        Me.HeatingRoomsSubReport.Name = "HeatingRoomsSubReport"
        Me.HeatingRoomsSubReport.Report = Nothing
        Me.HeatingRoomsSubReport.ReportName = "Heating Rooms Table"
        Me.HeatingRoomsSubReport.Top = 0.199!
        Me.HeatingRoomsSubReport.Width = 9.5!
        '
        'HeatingRoomsSummaryReport
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: norma" & _
                    "l; font-size: 10pt; color: Black; ddo-char-set: 204", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: ita" & _
                    "lic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.lblHeatingRoomsTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents lblHeatingRoomsTitle As DataDynamics.ActiveReports.Label
    Private WithEvents HeatingRoomsSubReport As DataDynamics.ActiveReports.SubReport
End Class
