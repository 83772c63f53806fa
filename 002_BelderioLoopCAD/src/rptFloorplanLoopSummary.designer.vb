<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class rptFloorplanLoopSummary
    Inherits DataDynamics.ActiveReports.ActiveReport

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rptFloorplanLoopSummary))
        Me.Detail = New DataDynamics.ActiveReports.Detail()
        Me.fldLoopNum = New DataDynamics.ActiveReports.TextBox()
        Me.fldManifold = New DataDynamics.ActiveReports.TextBox()
        Me.fldSize = New DataDynamics.ActiveReports.TextBox()
        Me.fldLoopLength = New DataDynamics.ActiveReports.TextBox()
        Me.ReportHeader1 = New DataDynamics.ActiveReports.ReportHeader()
        Me.lblProjectNumber = New DataDynamics.ActiveReports.Label()
        Me.fldProjectNumber = New DataDynamics.ActiveReports.TextBox()
        Me.lblProjectName = New DataDynamics.ActiveReports.Label()
        Me.fldProjectName = New DataDynamics.ActiveReports.TextBox()
        Me.lblLocation = New DataDynamics.ActiveReports.Label()
        Me.fldLocation = New DataDynamics.ActiveReports.TextBox()
        Me.lblDate = New DataDynamics.ActiveReports.Label()
        Me.fldDate = New DataDynamics.ActiveReports.TextBox()
        Me.lblPreparedBy = New DataDynamics.ActiveReports.Label()
        Me.fldPreparedBy = New DataDynamics.ActiveReports.TextBox()
        Me.lblFloorPlanName = New DataDynamics.ActiveReports.Label()
        Me.fldFloorPlanName = New DataDynamics.ActiveReports.TextBox()
        Me.lblLoopInformation = New DataDynamics.ActiveReports.Label()
        Me.lblTotal = New DataDynamics.ActiveReports.Label()
        Me.lblIncomplete = New DataDynamics.ActiveReports.Label()
        Me.fldTotal = New DataDynamics.ActiveReports.TextBox()
        Me.lblLoopNumber = New DataDynamics.ActiveReports.Label()
        Me.lblLoopLength = New DataDynamics.ActiveReports.Label()
        Me.lblRoomsServed = New DataDynamics.ActiveReports.Label()
        Me.lblSize = New DataDynamics.ActiveReports.Label()
        Me.ReportFooter1 = New DataDynamics.ActiveReports.ReportFooter()
        CType(Me.fldLoopNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fldManifold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fldSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fldLoopLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProjectNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fldProjectNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProjectName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fldProjectName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fldLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fldDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPreparedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fldPreparedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFloorPlanName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fldFloorPlanName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLoopInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblIncomplete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fldTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLoopNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLoopLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRoomsServed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.fldLoopNum, Me.fldManifold, Me.fldSize, Me.fldLoopLength})
        Me.Detail.Height = 0.1770833!
        Me.Detail.Name = "Detail"
        '
        'fldLoopNum
        '
        Me.fldLoopNum.DataField = "CircuitNumber"
        Me.fldLoopNum.Height = 0.208!
        Me.fldLoopNum.Left = 0.2!
        Me.fldLoopNum.Name = "fldLoopNum"
        Me.fldLoopNum.Style = "font-size: 8pt; text-align: left"
        Me.fldLoopNum.Text = "LoopNumber"
        Me.fldLoopNum.Top = 0.0!
        Me.fldLoopNum.Width = 0.34!
        '
        'fldManifold
        '
        Me.fldManifold.DataField = "ManifoldName"
        Me.fldManifold.Height = 0.2083333!
        Me.fldManifold.Left = 1.3125!
        Me.fldManifold.Name = "fldManifold"
        Me.fldManifold.Style = "font-size: 8pt; text-align: center"
        Me.fldManifold.Text = "Manifold"
        Me.fldManifold.Top = 0.0!
        Me.fldManifold.Width = 0.78125!
        '
        'fldSize
        '
        Me.fldSize.DataField = "TubeSize"
        Me.fldSize.Height = 0.2083333!
        Me.fldSize.Left = 2.125!
        Me.fldSize.Name = "fldSize"
        Me.fldSize.Style = "font-size: 8pt; text-align: center"
        Me.fldSize.Text = "Size"
        Me.fldSize.Top = 0.0!
        Me.fldSize.Width = 0.625!
        '
        'fldLoopLength
        '
        Me.fldLoopLength.DataField = "Length"
        Me.fldLoopLength.Height = 0.2083333!
        Me.fldLoopLength.Left = 0.625!
        Me.fldLoopLength.Name = "fldLoopLength"
        Me.fldLoopLength.Style = "font-size: 8pt; text-align: center"
        Me.fldLoopLength.Text = "LoopLength"
        Me.fldLoopLength.Top = 0.0!
        Me.fldLoopLength.Width = 0.6458333!
        '
        'ReportHeader1
        '
        Me.ReportHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblProjectNumber, Me.fldProjectNumber, Me.lblProjectName, Me.fldProjectName, Me.lblLocation, Me.fldLocation, Me.lblDate, Me.fldDate, Me.lblPreparedBy, Me.fldPreparedBy, Me.lblFloorPlanName, Me.fldFloorPlanName, Me.lblLoopInformation, Me.lblTotal, Me.lblIncomplete, Me.fldTotal, Me.lblLoopNumber, Me.lblLoopLength, Me.lblRoomsServed, Me.lblSize})
        Me.ReportHeader1.Height = 2.020833!
        Me.ReportHeader1.Name = "ReportHeader1"
        '
        'lblProjectNumber
        '
        Me.lblProjectNumber.Height = 0.1965278!
        Me.lblProjectNumber.HyperLink = Nothing
        Me.lblProjectNumber.Left = 0.0!
        Me.lblProjectNumber.Name = "lblProjectNumber"
        Me.lblProjectNumber.Style = "font-size: 8pt; font-weight: bold"
        Me.lblProjectNumber.Text = "Project Number:"
        Me.lblProjectNumber.Top = 0.0!
        Me.lblProjectNumber.Width = 0.9840278!
        '
        'fldProjectNumber
        '
        Me.fldProjectNumber.DataField = "ProjectNum"
        Me.fldProjectNumber.Height = 0.1965278!
        Me.fldProjectNumber.Left = 0.9840274!
        Me.fldProjectNumber.Name = "fldProjectNumber"
        Me.fldProjectNumber.Style = "font-size: 8pt"
        Me.fldProjectNumber.Text = "ProjectNum"
        Me.fldProjectNumber.Top = 0.0!
        Me.fldProjectNumber.Width = 1.673611!
        '
        'lblProjectName
        '
        Me.lblProjectName.Height = 0.1972222!
        Me.lblProjectName.HyperLink = Nothing
        Me.lblProjectName.Left = 0.0!
        Me.lblProjectName.Name = "lblProjectName"
        Me.lblProjectName.Style = "font-size: 8pt; font-weight: bold"
        Me.lblProjectName.Text = "Project Name:"
        Me.lblProjectName.Top = 0.1965278!
        Me.lblProjectName.Width = 0.9840278!
        '
        'fldProjectName
        '
        Me.fldProjectName.DataField = "ProjectName"
        Me.fldProjectName.Height = 0.1972222!
        Me.fldProjectName.Left = 0.9840274!
        Me.fldProjectName.Name = "fldProjectName"
        Me.fldProjectName.Style = "font-size: 8pt"
        Me.fldProjectName.Text = "ProjectName"
        Me.fldProjectName.Top = 0.1965278!
        Me.fldProjectName.Width = 1.673611!
        '
        'lblLocation
        '
        Me.lblLocation.Height = 0.1965278!
        Me.lblLocation.HyperLink = Nothing
        Me.lblLocation.Left = 0.0!
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Style = "font-size: 8pt; font-weight: bold"
        Me.lblLocation.Text = "Location:"
        Me.lblLocation.Top = 0.4430556!
        Me.lblLocation.Width = 0.9840278!
        '
        'fldLocation
        '
        Me.fldLocation.DataField = "Location"
        Me.fldLocation.Height = 0.1965278!
        Me.fldLocation.Left = 0.9840274!
        Me.fldLocation.Name = "fldLocation"
        Me.fldLocation.Style = "font-size: 8pt"
        Me.fldLocation.Text = "Location"
        Me.fldLocation.Top = 0.4430556!
        Me.fldLocation.Width = 1.673611!
        '
        'lblDate
        '
        Me.lblDate.Height = 0.1972222!
        Me.lblDate.HyperLink = Nothing
        Me.lblDate.Left = 0.0!
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Style = "font-size: 8pt; font-weight: bold"
        Me.lblDate.Text = "Date:"
        Me.lblDate.Top = 0.6395833!
        Me.lblDate.Width = 0.9840278!
        '
        'fldDate
        '
        Me.fldDate.DataField = "Date"
        Me.fldDate.Height = 0.1972222!
        Me.fldDate.Left = 0.9840274!
        Me.fldDate.Name = "fldDate"
        Me.fldDate.Style = "font-size: 8pt"
        Me.fldDate.Text = "Date"
        Me.fldDate.Top = 0.6395833!
        Me.fldDate.Width = 1.673611!
        '
        'lblPreparedBy
        '
        Me.lblPreparedBy.Height = 0.1965278!
        Me.lblPreparedBy.HyperLink = Nothing
        Me.lblPreparedBy.Left = 0.0!
        Me.lblPreparedBy.Name = "lblPreparedBy"
        Me.lblPreparedBy.Style = "font-size: 8pt; font-weight: bold"
        Me.lblPreparedBy.Text = "Prepared By:"
        Me.lblPreparedBy.Top = 0.8368056!
        Me.lblPreparedBy.Width = 0.9840278!
        '
        'fldPreparedBy
        '
        Me.fldPreparedBy.DataField = "PreparedBy"
        Me.fldPreparedBy.Height = 0.1965278!
        Me.fldPreparedBy.Left = 0.9840274!
        Me.fldPreparedBy.Name = "fldPreparedBy"
        Me.fldPreparedBy.Style = "font-size: 8pt"
        Me.fldPreparedBy.Text = "PreparedBy"
        Me.fldPreparedBy.Top = 0.8368056!
        Me.fldPreparedBy.Width = 1.673611!
        '
        'lblFloorPlanName
        '
        Me.lblFloorPlanName.Height = 0.1965278!
        Me.lblFloorPlanName.HyperLink = Nothing
        Me.lblFloorPlanName.Left = 0.0!
        Me.lblFloorPlanName.Name = "lblFloorPlanName"
        Me.lblFloorPlanName.Style = "font-size: 8pt; font-weight: bold"
        Me.lblFloorPlanName.Text = "Floor Plan:"
        Me.lblFloorPlanName.Top = 1.131944!
        Me.lblFloorPlanName.Width = 0.9840278!
        '
        'fldFloorPlanName
        '
        Me.fldFloorPlanName.DataField = "FloorPlanName"
        Me.fldFloorPlanName.Height = 0.1965278!
        Me.fldFloorPlanName.Left = 0.9840274!
        Me.fldFloorPlanName.Name = "fldFloorPlanName"
        Me.fldFloorPlanName.Style = "font-size: 8pt"
        Me.fldFloorPlanName.Text = "FloorPlanName"
        Me.fldFloorPlanName.Top = 1.131944!
        Me.fldFloorPlanName.Width = 1.673611!
        '
        'lblLoopInformation
        '
        Me.lblLoopInformation.Height = 0.1479167!
        Me.lblLoopInformation.HyperLink = Nothing
        Me.lblLoopInformation.Left = 0.0!
        Me.lblLoopInformation.Name = "lblLoopInformation"
        Me.lblLoopInformation.Style = "font-size: 8pt; font-weight: bold"
        Me.lblLoopInformation.Text = "Circuit Information:"
        Me.lblLoopInformation.Top = 1.328472!
        Me.lblLoopInformation.Width = 2.657639!
        '
        'lblTotal
        '
        Me.lblTotal.Height = 0.1875!
        Me.lblTotal.HyperLink = Nothing
        Me.lblTotal.Left = 0.07569445!
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Style = "font-size: 8pt; font-weight: bold; text-align: left; vertical-align: middle"
        Me.lblTotal.Text = "Total Length:"
        Me.lblTotal.Top = 1.5625!
        Me.lblTotal.Width = 0.875!
        '
        'lblIncomplete
        '
        Me.lblIncomplete.Height = 0.1875!
        Me.lblIncomplete.HyperLink = Nothing
        Me.lblIncomplete.Left = 0.9506944!
        Me.lblIncomplete.Name = "lblIncomplete"
        Me.lblIncomplete.Style = "color: rgb(255,0,0); font-weight: bold; text-align: left; vertical-align: middle"
        Me.lblIncomplete.Text = "<Incomplete>"
        Me.lblIncomplete.Top = 1.5625!
        Me.lblIncomplete.Width = 0.9375!
        '
        'fldTotal
        '
        Me.fldTotal.DataField = "Total"
        Me.fldTotal.Height = 0.1875!
        Me.fldTotal.Left = 0.9506944!
        Me.fldTotal.LineSpacing = 1.2!
        Me.fldTotal.Name = "fldTotal"
        Me.fldTotal.Style = "font-size: 8pt; text-align: left; vertical-align: top"
        Me.fldTotal.Text = "Total"
        Me.fldTotal.Top = 1.5625!
        Me.fldTotal.Width = 1.6875!
        '
        'lblLoopNumber
        '
        Me.lblLoopNumber.Height = 0.1979167!
        Me.lblLoopNumber.HyperLink = Nothing
        Me.lblLoopNumber.Left = 0.09652775!
        Me.lblLoopNumber.Name = "lblLoopNumber"
        Me.lblLoopNumber.Style = "font-size: 8pt; font-weight: bold; text-align: left"
        Me.lblLoopNumber.Text = "Circuit"
        Me.lblLoopNumber.Top = 1.8125!
        Me.lblLoopNumber.Width = 0.5416667!
        '
        'lblLoopLength
        '
        Me.lblLoopLength.Height = 0.1979167!
        Me.lblLoopLength.HyperLink = Nothing
        Me.lblLoopLength.Left = 0.6381944!
        Me.lblLoopLength.Name = "lblLoopLength"
        Me.lblLoopLength.Style = "font-size: 8pt; font-weight: bold; text-align: center"
        Me.lblLoopLength.Text = "Length"
        Me.lblLoopLength.Top = 1.8125!
        Me.lblLoopLength.Width = 0.6458333!
        '
        'lblRoomsServed
        '
        Me.lblRoomsServed.Height = 0.1875!
        Me.lblRoomsServed.HyperLink = Nothing
        Me.lblRoomsServed.Left = 1.263194!
        Me.lblRoomsServed.Name = "lblRoomsServed"
        Me.lblRoomsServed.Style = "font-size: 8pt; font-weight: bold; text-align: center"
        Me.lblRoomsServed.Text = "Manifold"
        Me.lblRoomsServed.Top = 1.8125!
        Me.lblRoomsServed.Width = 0.8125!
        '
        'lblSize
        '
        Me.lblSize.Height = 0.1875!
        Me.lblSize.HyperLink = Nothing
        Me.lblSize.Left = 2.075695!
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Style = "font-size: 8pt; font-weight: bold; text-align: center"
        Me.lblSize.Text = "Tube Type"
        Me.lblSize.Top = 1.8125!
        Me.lblSize.Width = 0.625!
        '
        'ReportFooter1
        '
        Me.ReportFooter1.Height = 0.0!
        Me.ReportFooter1.Name = "ReportFooter1"
        Me.ReportFooter1.PrintAtBottom = True
        '
        'rptFloorplanLoopSummary
        '
        Me.MasterReport = False
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 2.75!
        Me.Script = "Sub ActiveReport_ReportStart" & vbLf & vbLf & "End Sub"
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.ReportHeader1)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.ReportFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule(resources.GetString("$this.StyleSheet"), "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: 'inherit'; font-style: inherit; font-variant: inherit; font-weight: bold; font-size: 16pt; font-size-adjust: inherit; font-stretch: inherit", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: 'Times New Roman'; font-style: italic; font-variant: inherit; font-weight: bold; font-size: 14pt; font-size-adjust: inherit; font-stretch: inherit", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: 'inherit'; font-style: inherit; font-variant: inherit; font-weight: bold; font-size: 13pt; font-size-adjust: inherit; font-stretch: inherit", "Heading3", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("", "Heading4", "Normal"))
        CType(Me.fldLoopNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fldManifold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fldSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fldLoopLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProjectNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fldProjectNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblProjectName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fldProjectName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fldLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fldDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPreparedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fldPreparedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFloorPlanName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fldFloorPlanName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLoopInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblIncomplete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fldTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLoopNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLoopLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRoomsServed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Friend WithEvents Detail As DataDynamics.ActiveReports.Detail
    Friend WithEvents fldLoopNum As DataDynamics.ActiveReports.TextBox
    Friend WithEvents fldLoopLength As DataDynamics.ActiveReports.TextBox
    Friend WithEvents fldManifold As DataDynamics.ActiveReports.TextBox
    Friend WithEvents fldSize As DataDynamics.ActiveReports.TextBox
    Friend WithEvents ReportHeader1 As DataDynamics.ActiveReports.ReportHeader
    Friend WithEvents lblProjectNumber As DataDynamics.ActiveReports.Label
    Friend WithEvents fldProjectNumber As DataDynamics.ActiveReports.TextBox
    Friend WithEvents lblProjectName As DataDynamics.ActiveReports.Label
    Friend WithEvents fldProjectName As DataDynamics.ActiveReports.TextBox
    Friend WithEvents lblLocation As DataDynamics.ActiveReports.Label
    Friend WithEvents fldLocation As DataDynamics.ActiveReports.TextBox
    Friend WithEvents lblDate As DataDynamics.ActiveReports.Label
    Friend WithEvents fldDate As DataDynamics.ActiveReports.TextBox
    Friend WithEvents lblPreparedBy As DataDynamics.ActiveReports.Label
    Friend WithEvents fldPreparedBy As DataDynamics.ActiveReports.TextBox
    Friend WithEvents lblFloorPlanName As DataDynamics.ActiveReports.Label
    Friend WithEvents fldFloorPlanName As DataDynamics.ActiveReports.TextBox
    Friend WithEvents lblLoopInformation As DataDynamics.ActiveReports.Label
    Friend WithEvents lblTotal As DataDynamics.ActiveReports.Label
    Friend WithEvents lblIncomplete As DataDynamics.ActiveReports.Label
    Friend WithEvents fldTotal As DataDynamics.ActiveReports.TextBox
    Friend WithEvents lblLoopNumber As DataDynamics.ActiveReports.Label
    Friend WithEvents lblLoopLength As DataDynamics.ActiveReports.Label
    Friend WithEvents lblRoomsServed As DataDynamics.ActiveReports.Label
    Friend WithEvents lblSize As DataDynamics.ActiveReports.Label
    Friend WithEvents ReportFooter1 As DataDynamics.ActiveReports.ReportFooter
End Class
