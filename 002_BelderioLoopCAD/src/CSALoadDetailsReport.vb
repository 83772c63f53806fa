' Builds a landscape CSA F280 load-details report from a project document and a CSA building. The
' detail section holds a column of subreport slots, and the group footer holds an optional
' design-location subreport. The constructors run the designer setup and set the titles; the
' two-argument overload also supplies Project and Building, which both format handlers read. On
' each detail format, every slot either gets a newly built subreport or is hidden at zero height,
' and the slots below a hidden one are moved up by copying Location values. ShowRoomDetails
' decides whether the room construction section appears.
Imports System.Collections.ObjectModel
Imports Belderio.Units.UnitPower
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class CSALoadDetailsReport
    Inherits Belderio.CAD.Application.MasterReportLandscape

    'NOTE: The following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Private WithEvents PageHeader1 As DataDynamics.ActiveReports.PageHeader
    ''' <summary>
    ''' Declared WithEvents so the Handles clause on Detail1_Format can bind to its Format event.
    ''' </summary>
    Private WithEvents Detail1 As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter1 As DataDynamics.ActiveReports.PageFooter

    ''' <summary>
    ''' The disposing branch is empty, so all cleanup is left to the base report.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CSALoadDetailsReport))
        Me.Detail1 = New DataDynamics.ActiveReports.Detail()
        Me.lblTitle = New DataDynamics.ActiveReports.Label()
        Me.OutdoorIndoorConditionsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.InfiltrationVentilationSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.FloorplanLevelsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.TotalBuildingLoadSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.HeatingCoolingRoomZoneReport = New DataDynamics.ActiveReports.SubReport()
        Me.ConstructionSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.FoundationSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.DuctLoadsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.InternalLoadSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GlazingSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.RoomConstructionSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader()
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter()
        Me.WarningsSubReport = New DataDynamics.ActiveReports.SubReport()
        Me.DesignLocationSubReport = New DataDynamics.ActiveReports.SubReport()
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.ColumnSpacing = 0!
        Me.Detail1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.lblTitle, Me.OutdoorIndoorConditionsSubReport, Me.InfiltrationVentilationSubReport, Me.FloorplanLevelsSubReport, Me.TotalBuildingLoadSubReport, Me.HeatingCoolingRoomZoneReport, Me.ConstructionSubReport, Me.FoundationSubReport, Me.DuctLoadsSubReport, Me.InternalLoadSubReport, Me.GlazingSubReport, Me.RoomConstructionSubReport})
        Me.Detail1.Height = 3.797668!
        Me.Detail1.Name = "Detail1"
        '
        'lblTitle
        '
        Me.lblTitle.Height = 0.25!
        Me.lblTitle.HyperLink = Nothing
        Me.lblTitle.Left = 0!
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Style = "font-family: Arial; font-size: 12pt; font-weight: bold; ddo-char-set: 1"
        Me.lblTitle.Text = "CSA Load Details"
        Me.lblTitle.Top = 0.15!
        Me.lblTitle.Width = 3.75!
        '
        'OutdoorIndoorConditionsSubReport
        '
        Me.OutdoorIndoorConditionsSubReport.CloseBorder = False
        Me.OutdoorIndoorConditionsSubReport.Height = 0.1773005!
        Me.OutdoorIndoorConditionsSubReport.Left = 0.177!
        Me.OutdoorIndoorConditionsSubReport.Name = "OutdoorIndoorConditionsSubReport"
        Me.OutdoorIndoorConditionsSubReport.Report = Nothing
        Me.OutdoorIndoorConditionsSubReport.ReportName = "OutdoorIndoorConditions"
        Me.OutdoorIndoorConditionsSubReport.Top = 0.503!
        Me.OutdoorIndoorConditionsSubReport.Width = 9.761!
        '
        'InfiltrationVentilationSubReport
        '
        Me.InfiltrationVentilationSubReport.CloseBorder = False
        Me.InfiltrationVentilationSubReport.Height = 0.1773005!
        Me.InfiltrationVentilationSubReport.Left = 0.176!
        Me.InfiltrationVentilationSubReport.Name = "InfiltrationVentilationSubReport"
        Me.InfiltrationVentilationSubReport.Report = Nothing
        Me.InfiltrationVentilationSubReport.ReportName = "InfiltrationVentilation"
        Me.InfiltrationVentilationSubReport.Top = 0.7974136!
        Me.InfiltrationVentilationSubReport.Width = 9.761!
        '
        'FloorplanLevelsSubReport
        '
        Me.FloorplanLevelsSubReport.CloseBorder = False
        Me.FloorplanLevelsSubReport.Height = 0.1773005!
        Me.FloorplanLevelsSubReport.Left = 0.176!
        Me.FloorplanLevelsSubReport.Name = "FloorplanLevelsSubReport"
        Me.FloorplanLevelsSubReport.Report = Nothing
        Me.FloorplanLevelsSubReport.ReportName = "FloorplanLevels"
        Me.FloorplanLevelsSubReport.Top = 1.091827!
        Me.FloorplanLevelsSubReport.Width = 9.761!
        '
        'TotalBuildingLoadSubReport
        '
        Me.TotalBuildingLoadSubReport.CloseBorder = False
        Me.TotalBuildingLoadSubReport.Height = 0.1773005!
        Me.TotalBuildingLoadSubReport.Left = 0.176!
        Me.TotalBuildingLoadSubReport.Name = "TotalBuildingLoadSubReport"
        Me.TotalBuildingLoadSubReport.Report = Nothing
        Me.TotalBuildingLoadSubReport.ReportName = "TotalBuildingLoad"
        Me.TotalBuildingLoadSubReport.Top = 2.858309!
        Me.TotalBuildingLoadSubReport.Width = 9.761!
        '
        'HeatingCoolingRoomZoneReport
        '
        Me.HeatingCoolingRoomZoneReport.CloseBorder = False
        Me.HeatingCoolingRoomZoneReport.Height = 0.1773005!
        Me.HeatingCoolingRoomZoneReport.Left = 0.176!
        Me.HeatingCoolingRoomZoneReport.Name = "HeatingCoolingRoomZoneReport"
        Me.HeatingCoolingRoomZoneReport.Report = Nothing
        Me.HeatingCoolingRoomZoneReport.ReportName = "HeatingCoolingRoomsZones"
        Me.HeatingCoolingRoomZoneReport.Top = 3.152722!
        Me.HeatingCoolingRoomZoneReport.Width = 9.761!
        '
        'ConstructionSubReport
        '
        Me.ConstructionSubReport.CloseBorder = False
        Me.ConstructionSubReport.Height = 0.1773005!
        Me.ConstructionSubReport.Left = 0.176!
        Me.ConstructionSubReport.Name = "ConstructionSubReport"
        Me.ConstructionSubReport.Report = Nothing
        Me.ConstructionSubReport.ReportName = "Construction"
        Me.ConstructionSubReport.Top = 1.386241!
        Me.ConstructionSubReport.Width = 9.761!
        '
        'FoundationSubReport
        '
        Me.FoundationSubReport.CloseBorder = False
        Me.FoundationSubReport.Height = 0.1773005!
        Me.FoundationSubReport.Left = 0.176!
        Me.FoundationSubReport.Name = "FoundationSubReport"
        Me.FoundationSubReport.Report = Nothing
        Me.FoundationSubReport.ReportName = "Foundation"
        Me.FoundationSubReport.Top = 1.975068!
        Me.FoundationSubReport.Width = 9.761!
        '
        'DuctLoadsSubReport
        '
        Me.DuctLoadsSubReport.CloseBorder = False
        Me.DuctLoadsSubReport.Height = 0.1773005!
        Me.DuctLoadsSubReport.Left = 0.176!
        Me.DuctLoadsSubReport.Name = "DuctLoadsSubReport"
        Me.DuctLoadsSubReport.Report = Nothing
        Me.DuctLoadsSubReport.ReportName = "Duct Loads"
        Me.DuctLoadsSubReport.Top = 2.269481!
        Me.DuctLoadsSubReport.Width = 9.761!
        '
        'InternalLoadSubReport
        '
        Me.InternalLoadSubReport.CloseBorder = False
        Me.InternalLoadSubReport.Height = 0.1773005!
        Me.InternalLoadSubReport.Left = 0.176!
        Me.InternalLoadSubReport.Name = "InternalLoadSubReport"
        Me.InternalLoadSubReport.Report = Nothing
        Me.InternalLoadSubReport.ReportName = "Internal Load"
        Me.InternalLoadSubReport.Top = 2.563895!
        Me.InternalLoadSubReport.Width = 9.761!
        '
        'GlazingSubReport
        '
        Me.GlazingSubReport.CloseBorder = False
        Me.GlazingSubReport.Height = 0.1773005!
        Me.GlazingSubReport.Left = 0.176!
        Me.GlazingSubReport.Name = "GlazingSubReport"
        Me.GlazingSubReport.Report = Nothing
        Me.GlazingSubReport.ReportName = "Glazing"
        Me.GlazingSubReport.Top = 1.680654!
        Me.GlazingSubReport.Width = 9.761!
        '
        'RoomConstructionSubReport
        '
        Me.RoomConstructionSubReport.CloseBorder = False
        Me.RoomConstructionSubReport.Height = 0.1773005!
        Me.RoomConstructionSubReport.Left = 0!
        Me.RoomConstructionSubReport.Name = "RoomConstructionSubReport"
        Me.RoomConstructionSubReport.Report = Nothing
        Me.RoomConstructionSubReport.ReportName = "Room Construction Report"
        Me.RoomConstructionSubReport.Top = 3.463!
        Me.RoomConstructionSubReport.Width = 9.761!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Height = 0!
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.WarningsSubReport, Me.DesignLocationSubReport})
        Me.GroupFooter1.Height = 0.4270833!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'WarningsSubReport
        '
        Me.WarningsSubReport.CloseBorder = False
        Me.WarningsSubReport.Height = 0.1149999!
        Me.WarningsSubReport.Left = 0!
        Me.WarningsSubReport.Name = "WarningsSubReport"
        Me.WarningsSubReport.Report = Nothing
        Me.WarningsSubReport.ReportName = "WarningsSubReport"
        Me.WarningsSubReport.Top = 0!
        Me.WarningsSubReport.Width = 9.937!
        '
        'DesignLocationSubReport
        '
        Me.DesignLocationSubReport.CloseBorder = False
        Me.DesignLocationSubReport.Height = 0.1149999!
        Me.DesignLocationSubReport.Left = 0!
        Me.DesignLocationSubReport.Name = "DesignLocationSubReport"
        Me.DesignLocationSubReport.Report = Nothing
        Me.DesignLocationSubReport.ReportName = "FloorplanLevels"
        Me.DesignLocationSubReport.Top = 0.21!
        Me.DesignLocationSubReport.Width = 9.937!
        '
        'CSALoadDetailsReport
        '
        Me.GeneralDisclaimer = ""
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0.5!
        Me.PageSettings.Margins.Left = 0.5!
        Me.PageSettings.Margins.Right = 0.5!
        Me.PageSettings.Margins.Top = 0.5!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11!
        Me.PageSettings.PaperWidth = 8.5!
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        CType(Me.lblTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private WithEvents lblTitle As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Like every subreport slot here, this one starts with Report set to Nothing and is filled or
    ''' hidden only in Detail1_Format.
    ''' </summary>
    Private WithEvents OutdoorIndoorConditionsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents InfiltrationVentilationSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents FloorplanLevelsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents TotalBuildingLoadSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents HeatingCoolingRoomZoneReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents FoundationSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents ConstructionSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents DuctLoadsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents InternalLoadSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    ''' <summary>
    ''' Declared WithEvents so GroupFooter1_Format can bind to its Format event.
    ''' </summary>
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents WarningsSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents DesignLocationSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents GlazingSubReport As DataDynamics.ActiveReports.SubReport
    Private WithEvents RoomConstructionSubReport As DataDynamics.ActiveReports.SubReport

    Public Sub New()
        InitializeComponent()

        ' The same title and subtitle strings are repeated in the other constructor, so a change
        ' must be made in both places.
        Me.ReportTitle = "Load Details"
        Me.ReportSubTitle = "CSA F280 Load Calculation"
    End Sub

    ''' <summary>
    ''' Use this overload so Project and Building are set before the format handlers read them.
    ''' </summary>
    Public Sub New(project As CAD.Document.CADDocument, building As Belderio.HeatLoss.CSA2012.CSABuilding)
        InitializeComponent()
        Me.ReportTitle = "Load Details"
        Me.ReportSubTitle = "CSA F280 Load Calculation"

        ' Project is not declared in this class, so it belongs to the base report; only Building
        ' is declared below.
        Me.Project = project
        Me.Building = building
    End Sub

    REM "Properties"
    Public Property Building As HeatLoss.CSA2012.CSABuilding

    ''' <summary>
    ''' Runs on every detail format and builds every section. Project and Building must already be
    ''' set, because both are read here with no null check. The parameterless constructor leaves
    ''' them unset.
    ''' </summary>
    Private Sub Detail1_Format(sender As Object, e As System.EventArgs) Handles Detail1.Format
        ' A new subreport instance is created on every format pass, so nothing is cached between
        ' passes.
        OutdoorIndoorConditionsSubReport.Report = (New CSAOutdoorIndoorConditionsReport(Me.Building))
        InfiltrationVentilationSubReport.Report = (New CSAInfiltrationVentilationReport(Me.Building))
        ' This test reads the floorplan count from Project, while every other section decides from
        ' Building or from the application.
        If Me.Project.Floorplans.Count > 0 Then
            FloorplanLevelsSubReport.Report = (New CSAFloorplanLevelsReport(Me.Project, Me.Building))
        Else
            ' The section is given zero height as well as hidden, so it takes no vertical space.
            FloorplanLevelsSubReport.Height = 0
            FloorplanLevelsSubReport.Visible = False
        End If
        'GetConstructionSummary
        Dim constructionSummaries As Collection(Of Belderio.LoopCAD.CSAConstructionSummaryCollection) = GetCSAConstructionSummaryList(Building.Rooms)
        If constructionSummaries.Count > 0 Then
            ConstructionSubReport.Report = New CSAConstructionReport(Me.Building, constructionSummaries)
        Else
            ConstructionSubReport.Height = 0
            ConstructionSubReport.Visible = False
            ' Sections sit at fixed Top positions about 0.294 in apart, for example Construction
            ' at 1.386 and Glazing at 1.681. Hiding one leaves a gap, so each section below takes
            ' the slot of the one above it. The moves run bottom first so each slot is read before
            ' it is overwritten. Reversing the order would stack several sections on one spot.
            HeatingCoolingRoomZoneReport.Location = TotalBuildingLoadSubReport.Location
            TotalBuildingLoadSubReport.Location = InternalLoadSubReport.Location
            InternalLoadSubReport.Location = DuctLoadsSubReport.Location
            DuctLoadsSubReport.Location = FoundationSubReport.Location
            FoundationSubReport.Location = GlazingSubReport.Location
            ' Glazing takes Construction's original slot at 1.386. Construction keeps that
            ' Location too, but it is hidden.
            GlazingSubReport.Location = ConstructionSubReport.Location
        End If

        Dim CSAGlazingSummaryCollection As Collection(Of Belderio.LoopCAD.CSAGlazingSummaryCollection) = GetGlazingSummaryList(Building.Rooms)
        If CSAGlazingSummaryCollection.Count > 0 Then
            GlazingSubReport.Report = New CSAGlazingReport(Me.Building, CSAGlazingSummaryCollection)
        Else
            GlazingSubReport.Height = 0
            GlazingSubReport.Visible = False
            ' This is the same one-slot shift, starting from wherever the earlier shift left each
            ' section. Gaps from several hidden sections therefore add up.
            HeatingCoolingRoomZoneReport.Location = TotalBuildingLoadSubReport.Location
            TotalBuildingLoadSubReport.Location = InternalLoadSubReport.Location
            InternalLoadSubReport.Location = DuctLoadsSubReport.Location
            DuctLoadsSubReport.Location = FoundationSubReport.Location
            ' Worked example with both Construction and Glazing hidden: Foundation moves from
            ' 1.975 to 1.681 in the first shift, then to 1.386 here, which is the slot Glazing
            ' took over from Construction.
            FoundationSubReport.Location = GlazingSubReport.Location
        End If


        ' Here the helper returns a single summary collection rather than a collection of
        ' collections, and its own Count decides visibility.
        Dim FoundationSummary As CSAFoundationSummaryCollection = GetFoundationSummaryList(Building.Rooms)
        If FoundationSummary.Count > 0 Then
            FoundationSubReport.Report = (New CSAFoundationsSubReport(Me.Building, FoundationSummary))
        Else
            FoundationSubReport.Height = 0
            FoundationSubReport.Visible = False
            HeatingCoolingRoomZoneReport.Location = TotalBuildingLoadSubReport.Location
            TotalBuildingLoadSubReport.Location = InternalLoadSubReport.Location
            InternalLoadSubReport.Location = DuctLoadsSubReport.Location
            ' Only the sections below Foundation move. Duct Loads takes whatever slot Foundation
            ' held after the earlier shifts.
            DuctLoadsSubReport.Location = FoundationSubReport.Location
        End If

        ' Duct loads have no empty-data test, so this section is always built and never hidden.
        DuctLoadsSubReport.Report = (New DuctLoadsReport(Me.Building))

        ' Internal loads appear only when the application's current document has cooling. This
        ' flag is not read from Project.
        If CAD.Application.App.AW.CurrentDocument.HasCooling = True Then
            InternalLoadSubReport.Report = (New CSAInternalLoadReport(Me.Building))
        Else
            InternalLoadSubReport.Height = 0
            InternalLoadSubReport.Visible = False

            ' Only the two sections below Internal Load move. Sections above it keep their places.
            HeatingCoolingRoomZoneReport.Location = TotalBuildingLoadSubReport.Location
            TotalBuildingLoadSubReport.Location = InternalLoadSubReport.Location
        End If

        ' The totals show when either the heating or the cooling total is positive, and are hidden
        ' when both are zero. Or evaluates both sides.
        If Me.Building.HeatLoss.TotalLoad > Zero Or Me.Building.HeatGain.TotalLoad > Zero Then
            TotalBuildingLoadSubReport.Report = (New CSATotalBuildingLoadReport(Me.Building))
        Else
            TotalBuildingLoadSubReport.Height = 0
            TotalBuildingLoadSubReport.Visible = False
            ' Worked example with Internal Load and Totals both hidden: Heating/Cooling first
            ' moves to Totals' slot at 2.858. Totals moves to 2.564, so Heating/Cooling lands on
            ' 2.564 here.
            HeatingCoolingRoomZoneReport.Location = TotalBuildingLoadSubReport.Location
        End If


        ' The room and zone section has no visibility test; it is always built, at whatever slot
        ' the shifts above left it.
        HeatingCoolingRoomZoneReport.Report = (New CSAHeatingCoolingRoomZoneReport(Me.Building))

        ' ShowRoomDetails must be set before the report runs, since it is read only here.
        If Me.ShowRoomDetails = True Then
            ' This section is never moved by the shifts above, so it keeps its designer Top of
            ' 3.463 whether or not sections above it are hidden.
            RoomConstructionSubReport.Report = New CSAFloorplanRoomsSubReport(Me.Building)
        Else
            RoomConstructionSubReport.Visible = False
            RoomConstructionSubReport.Height = 0
        End If
    End Sub

    ''' <summary>
    ''' The group header is always collapsed. The footer shows only when the design location is
    ''' custom; otherwise it is collapsed to zero height.
    ''' </summary>
    Private Sub GroupFooter1_Format(sender As Object, e As System.EventArgs) Handles GroupFooter1.Format

        ' The header is collapsed from the footer's format handler; the header has no format
        ' handler of its own.
        GroupHeader1.Height = 0
        GroupHeader1.Visible = False

        Dim flagFooter As Boolean = False
        ' Project is read here without a null check, so the same precondition as in Detail1_Format
        ' applies to the footer.
        If Me.Project.DesignSettings.DesignLocation.IsCustomLocation Then
            flagFooter = True
            ' The subreport is built from the project's design location alone; Building is not
            ' used in the footer.
            Me.DesignLocationSubReport.Report = New DesignLocationSubReport(Me.Project.DesignSettings.DesignLocation, {150.0F, 150.0F}, 8.0F)
        Else
            DesignLocationSubReport.Height = 0
            DesignLocationSubReport.Visible = False
        End If

        ' flagFooter is set only by the custom-location branch, so the footer's visibility always
        ' matches that test.
        If flagFooter = True Then
            GroupFooter1.Visible = True
        Else
            GroupFooter1.Height = 0
            GroupFooter1.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' The Boolean default is False, so room details stay hidden unless a caller sets
    ''' ShowRoomDetails before the report runs.
    ''' </summary>
    Private showRoomDetailsValue As Boolean
    Public Property ShowRoomDetails As Boolean
        Get
            Return showRoomDetailsValue
        End Get
        Set(value As Boolean)
            showRoomDetailsValue = value
        End Set
    End Property
End Class
