Partial Class CSARoomConstructionSubReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then

        End If
        MyBase.Dispose(disposing)
    End Sub


    Private WithEvents Detail As DataDynamics.ActiveReports.Detail

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSARoomConstructionSubReport))
        Me.Detail = New DataDynamics.ActiveReports.Detail()
        Me.lblConstruction = New DataDynamics.ActiveReports.Label()
        Me.RoomConstructionSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.lblConstruction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblConstruction, Me.RoomConstructionSubReport})
        Me.Detail.Height = 0.4104165!
        Me.Detail.Name = "Detail"
        '
        'lblConstruction
        '
        Me.lblConstruction.Height = 0.199!
        Me.lblConstruction.HyperLink = Nothing
        Me.lblConstruction.Left = 0!
        Me.lblConstruction.Name = "lblConstruction"
        Me.lblConstruction.Style = "font-family: Arial; font-weight: bold; ddo-char-set: 1"
        Me.lblConstruction.Text = "Construction"
        Me.lblConstruction.Top = 0!
        Me.lblConstruction.Width = 2.906!
        '
        'RoomConstructionSubReport
        '
        Me.RoomConstructionSubReport.CloseBorder = False
        Me.RoomConstructionSubReport.Height = 0.115!
        Me.RoomConstructionSubReport.Left = 0!
        Me.RoomConstructionSubReport.Name = "RoomConstructionSubReport"
        Me.RoomConstructionSubReport.Report = Nothing
        Me.RoomConstructionSubReport.ReportName = "Room Construction Table"
        Me.RoomConstructionSubReport.Top = 0.1989998!
        Me.RoomConstructionSubReport.Width = 9.5!
        '
        'CSARoomConstructionSubReport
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
        CType(Me.lblConstruction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents lblConstruction As DataDynamics.ActiveReports.Label
    Private WithEvents RoomConstructionSubReport As DataDynamics.ActiveReports.SubReport
End Class
