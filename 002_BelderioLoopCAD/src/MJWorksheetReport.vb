' Builds a printed Manual J worksheet report. The detail section renders one table subreport for
' each string in the collection given to the constructor, and the group footer then adds a
' fenestration-load chart and a warnings subreport for the building. The Building property must be
' set before the report runs because the footer reads it. The second class is a one-section report
' that prints a building's flags as a single text block, with errors listed before every other
' severity.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.CAD.Application

Public Class MJWorksheetReport
    Inherits MasterReportPortrait
    ''' <summary>
    ''' Index of the next string in _itemsAffected to render. Each detail format reads it and then
    ''' advances it by one.
    ''' </summary>
    Private _currentElement As Integer
    Private _JBuilding As Belderio.HeatLoss.ManualJ.JBuilding
    Private _itemsAffected As System.Collections.ObjectModel.Collection(Of String)

    ''' <summary>
    ''' Bottom margin in the units GetCurrentPageHeight returns. On an 11-unit page, a detail
    ''' starting at Y = 3.5 exceeds 11 - 8 = 3 and moves to a new page.
    ''' </summary>
    Private Const SpaceToLeaveAtBottomOfPage As Double = 8.0R

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (Not disposing) Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public Sub New(ByVal JBuildingArray As System.Collections.ObjectModel.Collection(Of String))
        MyBase.New()
        InitializeComponent()
        ReportTitle = "Manual J Worksheets"
        ReportSubTitle = "Manual J8 Load Calculation"
        _itemsAffected = JBuildingArray
        ' The detail section formats once per string, which keeps _currentElement in step with the
        ' records.
        Me.DataSource = _itemsAffected
    End Sub

    Public Property Building() As Belderio.HeatLoss.ManualJ.JBuilding
        Get
            Return _JBuilding
        End Get
        Set(ByVal value As Belderio.HeatLoss.ManualJ.JBuilding)
            _JBuilding = value
        End Set
    End Property

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail1.Format
        Try
            ' If reading the position or page height throws, the catch falls back to no break so
            ' formatting continues.
            If Detail1.CurrentLocation.Y > (ReportFunctions.GetCurrentPageHeight(Me) - SpaceToLeaveAtBottomOfPage) Then
                Detail1.NewPage = NewPage.Before
            Else ' This else is for avoiding blank page.
                Detail1.NewPage = NewPage.None
            End If
        Catch
            Detail1.NewPage = NewPage.None
        End Try


        ' The Count check skips the subreport when the collection is empty; otherwise the current
        ' string seeds a new table report.
        If _itemsAffected.Count > 0 Then
            WorksheetSubReport.Report = New MJWorksheetTableReport(_itemsAffected.Item(_currentElement))
            _currentElement += 1
        End If
    End Sub

    ''' <summary>
    ''' Building must be set before the report runs; this handler reads it without a null check.
    ''' </summary>
    Private Sub GroupFooter1_Format(ByVal sender As Object, ByVal e As EventArgs) Handles GroupFooter1.Format
        'initialize group header
        GroupHeader1.Height = 0.0
        ' The header is hidden and collapsed, so only the footer's subreports take space.
        GroupHeader1.Visible = False

        'insert the chart for loads over time if we have loads to chart
        If Building.ZoneLoad.Winter.TotalSensibleLoad > Units.UnitPower.Zero Or _
            Building.ZoneLoad.PeakCoolingSeasonLoad.TotalSensibleLoad > Units.UnitPower.Zero Or _
            Building.ZoneLoad.PeakCoolingSeasonLoad.TotalLatentLoad > Units.UnitPower.Zero Then
            ' The chart appears only when some load is positive and at least one room is cooled.
            ' Otherwise the chart subreport collapses to zero height.
            If Building.AllRooms.CooledRooms.Count > 0 Then
                Dim aedChart As New MJAEDChartReport(Building.ZoneLoad)
                aedChart.Size = New System.Drawing.Size(7, 4)
                aedChart.ShowLegend = True
                aedChart.ShowTitle = False
                aedChart.ChartTitle = "Fenestration Load vs Hour of Day"
                AEDChartSubReport.Report = aedChart
            Else
                AEDChartSubReport.Height = 0.0
                AEDChartSubReport.Visible = False
            End If
        Else
            AEDChartSubReport.Height = 0.0
            AEDChartSubReport.Visible = False
        End If


        'insert warnings section
        If _JBuilding.Flags.Count > 0 Then
            ' The footer stays visible so the chart subreport it contains prints whether or not
            ' the building has flags.
            GroupFooter1.Visible = True
            WarningsSubReport.Report = New WarningsFooterPortrait(_JBuilding)

        Else
            ' Without flags, the warnings area collapses so it leaves no blank gap.
            WarningsSubReport.Height = 0.0
            WarningsSubReport.Visible = False
        End If

    End Sub
End Class

''' <summary>
''' Shows a bold "Warnings" title above one text box filled from the building's flags.
''' </summary>
Public Class WarningsFooterLandscape
    Inherits ActiveReport

    Dim _jbuilding As Belderio.HeatLoss.ManualJ.JBuilding
    Dim _doc As CADDocument

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (Not disposing) Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WarningsFooterLandscape))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblTitle = New DataDynamics.ActiveReports.Label()
        Me.WarningsTextBox = New DataDynamics.ActiveReports.TextBox()
        Me.PageBreak1 = New DataDynamics.ActiveReports.PageBreak()
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarningsTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblTitle, Me.WarningsTextBox, Me.PageBreak1})
        Me.Detail1.Height = 0.5229167!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'lblTitle
        '
        Me.lblTitle.Height = 0.25!
        Me.lblTitle.HyperLink = Nothing
        Me.lblTitle.Left = 0!
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Style = "font-size: 12pt; font-weight: bold; ddo-char-set: 0"
        Me.lblTitle.Text = "Warnings"
        Me.lblTitle.Top = 0!
        Me.lblTitle.Width = 3.75!
        '
        'WarningsTextBox
        '
        Me.WarningsTextBox.Height = 0.188!
        Me.WarningsTextBox.Left = 0!
        Me.WarningsTextBox.Name = "WarningsTextBox"
        Me.WarningsTextBox.Style = "font-family: Arial; font-size: 7pt; ddo-char-set: 1"
        Me.WarningsTextBox.Text = Nothing
        Me.WarningsTextBox.Top = 0.25!
        Me.WarningsTextBox.Width = 9.938!
        '
        'PageBreak1
        '
        Me.PageBreak1.Height = 0.2!
        Me.PageBreak1.Left = 0!
        Me.PageBreak1.Name = "PageBreak1"
        Me.PageBreak1.Size = New System.Drawing.SizeF(6.5!, 0.2!)
        Me.PageBreak1.Top = 0!
        Me.PageBreak1.Width = 6.5!
        '
        'WarningsFooterLandscape
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0!
        Me.PageSettings.Margins.Right = 0!
        Me.PageSettings.Margins.Top = 0!
        Me.PageSettings.Orientation = PageOrientation.Portrait
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 10.0!
        Me.ScriptLanguage = "VB.NET"
        Me.Sections.Add(Me.Detail1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black; ddo-char-set: 186", "Normal"))
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarningsTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents lblTitle As DataDynamics.ActiveReports.Label
    Private WithEvents WarningsTextBox As DataDynamics.ActiveReports.TextBox
    Private WithEvents PageBreak1 As DataDynamics.ActiveReports.PageBreak

    ''' <summary>
    ''' The building must be non-null with a Flags collection, since Detail1_Format reads it without
    ''' a check.
    ''' </summary>
    Public Sub New(ByVal building As Belderio.HeatLoss.ManualJ.JBuilding)
        MyBase.New()
        InitializeComponent()
        _jbuilding = building
    End Sub

    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail1.Format
        'Create an error text string, and grab the errors from the building.
        If _jbuilding.Flags.Count > 0 Then
            Dim errordisplaytext As String = System.String.Empty
            ' The first pass collects only errors and the second collects everything else, so
            ' errors always come first. For flags [warning A, error B], the text reads "*Error*
            ' B", a blank line, then "A".
            For Each JFlag In _jbuilding.Flags
                If JFlag.Severity = Library.ErrorSeverity.Error Then
                    errordisplaytext &= "*Error* " & JFlag.Description & ControlChars.CrLf & ControlChars.CrLf
                End If
            Next
            For Each JFlag In _jbuilding.Flags
                If JFlag.Severity <> Library.ErrorSeverity.Error Then
                    errordisplaytext &= JFlag.Description & ControlChars.CrLf & ControlChars.CrLf
                End If
            Next
            ' With no flags, the text box keeps its initial Nothing.
            WarningsTextBox.Text = errordisplaytext
        End If
    End Sub

End Class
