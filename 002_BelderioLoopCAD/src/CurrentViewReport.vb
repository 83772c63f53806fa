' Offers a report that prints the drawing as it appears in the current view, exposed through
' IReport with fixed category, name, description and ID texts. Each read of CreateReport refreshes
' radiant calculations when needed and picks the visible rectangle. It then wraps that rectangle
' in a single-view DrawingReport and labels the report by product edition. The report is kept in a
' WithEvents field so its title-block requests reach the handler here. The options control,
' created on first use, is handed the same options field the report is built with.
#Region "Namespace Imports"

Imports System.ComponentModel
Imports System.Windows.Forms
Imports DataDynamics.ActiveReports
Imports Belderio.CAD.Application
Imports Belderio

#End Region


''' <summary>
''' The report class will create a report based on the drawing shown in the current view
''' </summary>
''' <remarks></remarks>
Public Class CurrentViewReport
    Implements IReport

    Private m_OptionsControl As DrawingReportOptionControl
    Private m_ReportOptions As New Belderio.CAD.Application.DrawingReportOptions

    Public Sub New()
        ' The title block starts switched off for this report.
        m_ReportOptions.TitleBlock = False
    End Sub

#Region "Report Interface Implementation"

    Private ReadOnly Property Category() As String Implements IReport.Category
        Get
            Return "Drawing"
        End Get
    End Property

    Private ReadOnly Property CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get

            'ensure that all radiant design are valid prior to creating the report
            If (App.AW.CurrentDocument.RadiantHeatingSystem.IsRadiantDesignValid = False) Then LoopCADAddOnBase.RadiantCalculations.FullCalculation()

            ' The north indicator is set to None only when the document has no cooling and the
            ' setting to show the north arrow is off; otherwise the option keeps whatever value it
            ' already holds.
            If (App.AW.CurrentDocument.HasCooling = False) AndAlso (App.AW.Settings.ReportSettings.ShowNorthArrowOnDrawing = False) Then m_ReportOptions.NorthIndicatorLocation = NorthIndicatorLocation.None

            Dim reportViews As New Belderio.CAD.Application.DrawingReportViewCollection()

            Dim rect As RectangleF = Belderio.CAD.Application.App.ApplicationWorkspace.CurrentDocument.CurrentFloorplan.LastViewport

            ' A width below 1, such as an empty viewport of width 0, falls back to the bounding
            ' rectangle of the floorplan's cached 2D content, so the report still has a region to
            ' draw.
            If rect.Width < 1 Then
                rect = App.AW.CurrentDocument.CurrentFloorplan.CachedList2D.BoundingRectangle
            End If

            ' The view pairs the chosen rectangle with the current drawing's ID.
            Dim view As DrawingReportView = New DrawingReportView("CurrentView", App.AW.CurrentDocument.CurrentDrawing.ID, rect)

            reportViews.Add(view)

            m_Report = New Belderio.CAD.Application.DrawingReport(reportViews, m_ReportOptions)

            ' HeatCAD reports carry only the created-using text; other editions put the add-on's
            ' drawing footnote on a line above it.
            If LoopCADAddOnBase.Instance().Edition = LoopCADEditions.HeatCAD Then
                m_Report.Footnote = App.AW.MainAddOn.Info.CreatedUsingText
                m_Report.Name = "HeatCAD Drawing"
            Else
                m_Report.Footnote = LoopCADAddOnBase.Instance.DrawingReportFootnote & Chr(13) & Chr(10) & App.AW.MainAddOn.Info.CreatedUsingText
                m_Report.Name = "LoopCAD Drawing"
            End If

            Return m_Report

        End Get
    End Property

    ''' <summary>
    ''' Declared WithEvents so that CreateTitleBlock, raised by each newly built report, reaches the
    ''' handler below.
    ''' </summary>
    Private WithEvents m_Report As Belderio.CAD.Application.DrawingReport

    Private Sub m_Report_CreateTitleBlock(ByVal series As Object, ByVal createTitleBlockEventAgs As Belderio.CAD.Application.DrawingReport.CreateTitleBlockEventAgs) Handles m_Report.CreateTitleBlock

        ' The title block is a loop summary report built for the drawing named in the event
        ' arguments.
        Dim rpt3 As New rptFloorplanLoopSummary(createTitleBlockEventAgs.Drawing)
        createTitleBlockEventAgs.Report = rpt3

    End Sub

    Private ReadOnly Property Description() As String Implements IReport.Description
        Get
            Return "Print Current View Drawing"
        End Get
    End Property

    Private ReadOnly Property Enabled() As String Implements IReport.Enabled
        Get
            ' Needs both a current document and a floorplan, because CreateReport reads the
            ' floorplan's viewport. The Boolean result is converted to the String type the
            ' interface declares.
            If (App.AW.CurrentDocument IsNot Nothing) AndAlso (App.AW.CurrentDocument.CurrentFloorplan IsNot Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property Name() As String Implements IReport.Name
        Get
            Return "Current View Only"
        End Get
    End Property

    Private ReadOnly Property OptionsControl() As IReportOptionControl Implements IReport.OptionsControl
        Get
            ' Created once and then reused, so later reads return the same control.
            If (m_OptionsControl Is Nothing) Then
                m_OptionsControl = New DrawingReportOptionControl
                m_OptionsControl.ReportOptions = m_ReportOptions
            End If
            Return m_OptionsControl
        End Get
    End Property

    Private ReadOnly Property ID() As String Implements IReport.ID
        Get
            Return "ID_CurrentViewOnly"
        End Get
    End Property

#End Region

End Class
