' Supplies a room-by-room layout drawing report through IReport. It is built like the floorplan
' drawing report, but the constructor turns its title block option off. One DrawingReportOptions
' instance is shared by the lazily built options control and each report that CreateReport builds.
' CreateReport chooses the floorplans, builds a DrawingReport with the shared options, and sets
' the footnote and name by edition. Enabled always reports False.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document

Public Class RoomByRoomLayoutReportItem
    Implements IReport

#Region "IReport Members"

    Private WithEvents m_Report As DrawingReport
    Private m_DrawingReportOptionControl As DrawingReportOptionControl
    Private m_DrawingReportOptions As DrawingReportOptions

    Public Sub New()
        m_DrawingReportOptions = New DrawingReportOptions()
        ' Set once at construction on the shared options object, before any options control
        ' exists.
        m_DrawingReportOptions.TitleBlock = False
    End Sub

    Private ReadOnly Property Category() As String Implements IReport.Category
        Get
            Return "Drawing"
        End Get
    End Property

    Private ReadOnly Property CreateReport() As DataDynamics.ActiveReports.ActiveReport Implements IReport.CreateReport
        Get
            ' Hidden only with no cooling and the setting off. It is not reset here, so it stays
            ' hidden for later reports from this instance.
            If Not App.AW.CurrentDocument.HasCooling AndAlso Not App.AW.Settings.ReportSettings.ShowNorthArrowOnDrawing Then m_DrawingReportOptions.NorthIndicatorLocation = NorthIndicatorLocation.NotVisible

            ' When entities exist, only populated floorplans are kept and the view collection gets
            ' an extra True argument. Otherwise all floorplans go through without it.
            If App.AW.CurrentDocument.Floorplans.Entities.Count > 0 Then
                Dim drawings As DrawingCollection = New DrawingCollection()
                For Each plan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
                    If plan.Entities.Count > 0 Then drawings.Add(plan)
                Next
                m_Report = New DrawingReport(New DrawingReportViewCollection(drawings, True), m_DrawingReportOptions)
            Else
                m_Report = New DrawingReport(New DrawingReportViewCollection(App.AW.CurrentDocument.Floorplans), m_DrawingReportOptions)
            End If

            If LoopCADAddOnBase.Instance().Edition = LoopCADEditions.HeatCAD Then
                m_Report.Footnote = App.AW.MainAddOn.Info.CreatedUsingText
                m_Report.Name = "HeatCAD Drawing"
            Else
                m_Report.Footnote = LoopCADAddOnBase.Instance().DrawingReportFootnote + vbNewLine + App.AW.MainAddOn.Info.CreatedUsingText
                m_Report.Name = "LoopCAD Drawing"
            End If
            Return m_Report
        End Get
    End Property

    Private ReadOnly Property Description() As String Implements IReport.Description
        Get
            Return "Layout drawing for each room."
        End Get
    End Property

    Private ReadOnly Property Enabled() As String Implements Belderio.CAD.Application.IReport.Enabled
        Get
            ' Always False, which converts to the String the interface declares.
            Return False
        End Get
    End Property

    Private ReadOnly Property Name() As String Implements IReport.Name
        Get
            Return "Room By Room Layout"
        End Get
    End Property


    Private ReadOnly Property ID() As String Implements IReport.ID
        Get
            Return "ID_RoomByRoomLayout"
        End Get
    End Property

    Private ReadOnly Property OptionsControl() As IReportOptionControl Implements Belderio.CAD.Application.IReport.OptionsControl
        Get
            ' Created on the first request and bound to the shared options, so the same control
            ' and options are returned afterwards.
            If m_DrawingReportOptionControl Is Nothing Then
                m_DrawingReportOptionControl = New DrawingReportOptionControl()
                m_DrawingReportOptionControl.ReportOptions = m_DrawingReportOptions
            End If
            Return m_DrawingReportOptionControl
        End Get
    End Property

    ''' <summary>
    ''' Attached regardless of the TitleBlock option, it supplies a rptFloorplanLoopSummary built
    ''' for the event's drawing.
    ''' </summary>
    Private Sub m_Report_CreateTitleBlock(sender As Object, e As DrawingReport.CreateTitleBlockEventAgs) Handles m_Report.CreateTitleBlock
        Dim rptTitleBlock As rptFloorplanLoopSummary = New rptFloorplanLoopSummary(e.Drawing)
        e.Report = rptTitleBlock


    End Sub

#End Region
End Class
