' Builds a report section that lists duct heat loss and heat gain for each floor with at least one
' room whose duct location is outside conditioned space. The constructor collects those floors and
' binds them as the data source. m_RowCounter is reset at report start and advanced after each
' detail format, and it picks the floor whose name and nested duct table are rendered.
' GetSubReport reads the same counter, so it must run before the counter advances. When no floor
' qualifies, m_NoDucts hides the detail and footer sections and the header shows a single caption
' instead.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports Belderio.Reports
Imports Belderio.HeatLoss.CSA2012
Imports System.Drawing

''' <summary>
''' Sub report listing the duct loads of each floor that has ducts outside conditioned space.
''' </summary>
''' <remarks></remarks>
Public Class DuctLoadsReport
    Private m_CSABuilding As CSABuilding
    Private m_FloorsWithDucts As FloorplanCollection
    ''' <summary>
    ''' Zero-based index into m_FloorsWithDucts for the detail row currently being formatted.
    ''' </summary>
    Private m_RowCounter As Integer
    ''' <summary>
    ''' Stays True only if every room on every floor has its ducts in conditioned space.
    ''' </summary>
    Private m_NoDucts As Boolean
    ''' <summary>
    ''' Space in inches that must remain on the page before the report header is kept on it.
    ''' </summary>
    Private Const m_MaxLineHeight As Double = 4
    ''' <summary>
    ''' Constructor for subreport. Collects the floors that have ducts outside conditioned space.
    ''' </summary>
    ''' <param name="building">CSAHL Building</param>
    Public Sub New(ByVal building As CSABuilding)
        InitializeComponent()
        m_CSABuilding = building
        m_RowCounter = 0
        m_NoDucts = True
        Dim FlrsWDucts As New FloorplanCollection()
        For Each Floor As Floorplan In m_CSABuilding.Floorplans
            For Each r As Room In Floor.Rooms
                If r.DuctLocation <> DuctLocation.ConditionedSpace Then
                    m_NoDucts = False
                    FlrsWDucts.Add(Floor)
                    ' Leaves the room loop after the first qualifying room, so each floor is added
                    ' at most once.
                    Exit For
                End If
            Next
        Next
        m_FloorsWithDucts = FlrsWDucts
        If m_NoDucts = False Then
            Me.DataSource = FlrsWDucts
        End If
    End Sub
    Private Sub Detail1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        Try
            'Push current header to next page if less than 4" is left on the page
            If ReportHeader1.CurrentLocation.Y > (ReportFunctions.GetCurrentPageHeight(Me) - m_MaxLineHeight) Then
                ReportHeader1.NewPage = NewPage.Before
            Else
                ReportHeader1.NewPage = NewPage.None
            End If


            If m_NoDucts Then
                Me.Detail1.Height = 0
                Me.Detail1.Visible = False
            Else
                GroupLabel.Text = m_FloorsWithDucts.Item(m_RowCounter).Name

                ' Builds the nested table from m_RowCounter before Finally advances it, so the
                ' table matches the floor name set above.
                DuctLoadsSubReport.Report = Me.GetSubReport.GenerateReport()
            End If
        Catch
            ' If formatting fails, the header page break is cleared and the nested table is
            ' dropped. The floor name is still shown while the counter is in range.
            ReportHeader1.NewPage = NewPage.None
            If Not m_NoDucts Then
                If m_RowCounter < m_FloorsWithDucts.Count Then
                    GroupLabel.Text = m_FloorsWithDucts.Item(m_RowCounter).Name
                End If
                DuctLoadsSubReport.Report = Nothing
            End If
        Finally
            If Not m_NoDucts Then
                ' Advances the counter even after a failure, so the next row still shows the next
                ' floor.
                m_RowCounter += 1
            End If
        End Try
    End Sub
    Private Function GetSubReport() As TableReport

        Dim DucLoads As TableReport = ReportFunctions.FormatTableReport(New TableReport)

        With DucLoads
            .DataSource = CSAReportsData.GetCSADucloadsSummaryList(m_FloorsWithDucts.Item(m_RowCounter).Rooms)
            .AddColumn("Name", 1.5, "Name", TextAlignment.Left)
            .AddColumn("Location", 2, "Location", TextAlignment.Left)
            .AddColumn("Insulation", 1, "Insulation", TextAlignment.Center)
            .AddColumn("Heat Loss", 1.5, "HeatLoss", TextAlignment.Center)
            .AddColumn("Heat Gain", 1.5, "HeatGain", TextAlignment.Center)
            .ShowHeader = True
            .ShowFooter = False
            .HorizontalPadding = 0
            ' The first column, Name, takes up any width left over from the fixed column widths.
            .VariableWidthColumn = .Columns(0)
            .MinimumColumnWidth = 0.1
            .DefaultHeaderFont = New Font("Arial", 8, FontStyle.Bold)
            .DefaultCellFont = New Font("Arial", 8, FontStyle.Regular)
        End With
        Return DucLoads
    End Function
    Private Sub DuctLoadsReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        ' Resets the counter so that running the report again starts from the first collected
        ' floor.
        m_RowCounter = 0
    End Sub
    Private Sub ReportHeader1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportHeader1.Format
        If m_NoDucts Then
            lblCaption.Height = 0.2
            lblCaption.Style = "font-family: Arial; font-size: 9pt; font-weight: normal; ddo-char-set: 1"
            lblCaption.Text = "All ducts are in conditioned space."
        Else
            lblCaption.Height = 0
            lblCaption.Visible = False
        End If
    End Sub
    Private Sub ReportFooter1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportFooter1.Format
        If m_NoDucts Then
            ReportFooter1.Height = 0
            ReportFooter1.Visible = False
        Else
            ' The totals are read from the whole building's duct loads and are not summed from the
            ' rows listed above.
            lblTotalHeat.Text = "Total Heat Loss: " & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueUnitsText(m_CSABuilding.HeatLoss.DuctLoad)
            lblTotalCool.Text = "Total Heat Gain: " & LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate.ValueUnitsText(m_CSABuilding.HeatGain.DuctLoad)
        End If
    End Sub
End Class
