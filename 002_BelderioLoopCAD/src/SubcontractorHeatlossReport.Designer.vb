Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SubcontractorHeatlossReport
    Inherits ActiveReport

    'UserControl1 overrides dispose to clean up the component list.

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SubcontractorHeatlossReport))
        Me.Detail1 = New Detail()
        Me.Floorplan1SubReport = New SubReport()
        Me.lblFloorplanTitle = New Label()
        Me.ForcedAirSubReport = New SubReport()
        Me.ForcedAirTitle = New Label()
        CType(Me.lblFloorplanTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ForcedAirTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.Floorplan1SubReport, Me.lblFloorplanTitle, Me.ForcedAirSubReport, Me.ForcedAirTitle})
        Me.Detail1.Height = 0.7291663!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'Floorplan1SubReport
        '
        Me.Floorplan1SubReport.CloseBorder = False
        Me.Floorplan1SubReport.Height = 0.134!
        Me.Floorplan1SubReport.Left = 0.0!
        Me.Floorplan1SubReport.Name = "Floorplan1SubReport"
        Me.Floorplan1SubReport.Report = Nothing
        Me.Floorplan1SubReport.ReportName = "Floorplan1"
        Me.Floorplan1SubReport.Top = 0.165!
        Me.Floorplan1SubReport.Width = 2.4!
        '
        'lblFloorplanTitle
        '
        Me.lblFloorplanTitle.Height = 0.165!
        Me.lblFloorplanTitle.HyperLink = Nothing
        Me.lblFloorplanTitle.Left = 0.0!
        Me.lblFloorplanTitle.Name = "lblFloorplanTitle"
        Me.lblFloorplanTitle.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.lblFloorplanTitle.Text = "Floorplan/Levels"
        Me.lblFloorplanTitle.Top = 0.0!
        Me.lblFloorplanTitle.Width = 2.4!
        '
        'ForcedAirSubReport
        '
        Me.ForcedAirSubReport.CloseBorder = False
        Me.ForcedAirSubReport.Height = 0.134!
        Me.ForcedAirSubReport.Left = 0.0!
        Me.ForcedAirSubReport.Name = "ForcedAirSubReport"
        Me.ForcedAirSubReport.Report = Nothing
        Me.ForcedAirSubReport.ReportName = "Ventilation"
        Me.ForcedAirSubReport.Top = 0.518!
        Me.ForcedAirSubReport.Width = 2.4!
        '
        'ForcedAirTitle
        '
        Me.ForcedAirTitle.Height = 0.165!
        Me.ForcedAirTitle.HyperLink = Nothing
        Me.ForcedAirTitle.Left = 0.0!
        Me.ForcedAirTitle.Name = "ForcedAirTitle"
        Me.ForcedAirTitle.Style = "font-size: 8pt; font-weight: bold; ddo-char-set: 1"
        Me.ForcedAirTitle.Text = "Forced Air"
        Me.ForcedAirTitle.Top = 0.353!
        Me.ForcedAirTitle.Width = 2.4!
        '
        'SubcontractorHeatlossReport
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.0!
        Me.PageSettings.Margins.Right = 0.0!
        Me.PageSettings.Margins.Top = 0.0!
        Me.PageSettings.Orientation = PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 2.4!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: nor" & "mal; font-size: 10pt; color: Black; ddo-char-set: 186", "Normal"))
        CType(Me.lblFloorplanTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ForcedAirTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents Detail1 As Detail
    Private WithEvents Floorplan1SubReport As SubReport
    Private WithEvents lblFloorplanTitle As Label
    Private WithEvents ForcedAirSubReport As SubReport
    Private WithEvents ForcedAirTitle As Label
End Class
