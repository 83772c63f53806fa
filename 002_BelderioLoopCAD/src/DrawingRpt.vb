' Supplies the floorplan layout drawing report to the host's report list through IReport. The
' constructor creates one DrawingReportOptions instance. The lazily built options control and
' every report that CreateReport builds share that instance, so edits made in the control apply to
' the next report. CreateReport chooses the floorplans, builds a DrawingReport and sets its
' footnote and name by edition. The CreateTitleBlock handler then supplies each drawing's title
' block.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

Public Class DrawingRpt
    Implements IReport

#Region "IReport Members"

    ''' <summary>
    ''' Declared WithEvents, so each report assigned here is wired to m_Report_CreateTitleBlock, and
    ''' the handler follows the newest report.
    ''' </summary>
    Private WithEvents m_Report As DrawingReport
    Private m_DrawingReportOptionControl As DrawingReportOptionControl
    Private m_DrawingReportOptions As DrawingReportOptions

    Public Sub New()
        m_DrawingReportOptions = New DrawingReportOptions()
    End Sub

    Private ReadOnly Property Category() As String Implements IReport.Category
        Get
            Return "Drawing"
        End Get
    End Property

    Private ReadOnly Property CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            ' The indicator is hidden only when the document has no cooling and the setting is
            ' off. Nothing here sets it back, so it stays hidden on the shared options for later
            ' reports.
            If Not App.AW.CurrentDocument.HasCooling AndAlso Not App.AW.Settings.ReportSettings.ShowNorthArrowOnDrawing Then m_DrawingReportOptions.NorthIndicatorLocation = NorthIndicatorLocation.NotVisible

            ' When entities exist, only floorplans with at least one entity are drawn, so three
            ' plans with two populated give two views. Otherwise every floorplan is passed.
            If App.AW.CurrentDocument.Floorplans.Entities.Count > 0 Then
                Dim drawings As DrawingCollection = New DrawingCollection()
                For Each plan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                    If plan.Entities.Count > 0 Then drawings.Add(plan)
                Next
                m_Report = New DrawingReport(New DrawingReportViewCollection(drawings), m_DrawingReportOptions)
            Else
                m_Report = New DrawingReport(New DrawingReportViewCollection(App.AW.CurrentDocument.Floorplans), m_DrawingReportOptions)
            End If

            If LoopCADAddOnBase.Instance().Edition = LoopCADEditions.HeatCAD Then
                m_Report.Footnote = App.AW.MainAddOn.Info.CreatedUsingText
                m_Report.Name = "HeatCAD Drawing"
            Else
                ' The non-HeatCAD footnote is the add-on's drawing footnote, a line break, then
                ' the created-using text.
                m_Report.Footnote = LoopCADAddOnBase.Instance().DrawingReportFootnote + vbNewLine + App.AW.MainAddOn.Info.CreatedUsingText
                m_Report.Name = "LoopCAD Drawing"
            End If
            Return m_Report
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IReport.Description
        Get
            Return "Floorplan Layout Report"
        End Get
    End Property

    Private ReadOnly Property Enabled() As String Implements Belderio.CAD.Application.IReport.Enabled
        Get
            Return True
        End Get
    End Property

    Private ReadOnly Property Name() As String Implements IReport.Name
        Get
            Return "Drawing"
        End Get
    End Property

    Private ReadOnly Property OptionsControl() As IReportOptionControl Implements Belderio.CAD.Application.IReport.OptionsControl
        Get
            If m_DrawingReportOptionControl Is Nothing Then
                m_DrawingReportOptionControl = New DrawingReportOptionControl()
                m_DrawingReportOptionControl.ReportOptions = m_DrawingReportOptions
            End If
            Return m_DrawingReportOptionControl
        End Get
    End Property

    Private Sub m_Report_CreateTitleBlock(sender As Object, e As DrawingReport.CreateTitleBlockEventAgs) Handles m_Report.CreateTitleBlock
        Dim rptTitleBlock As rptFloorplanLoopSummary = New rptFloorplanLoopSummary(e.Drawing)
        e.Report = rptTitleBlock
    End Sub

    Private ReadOnly Property ID() As String Implements IReport.ID
        Get
            Return "ID_Drawing"
        End Get
    End Property

#End Region
End Class
