' Lists the glazed openings of the current document in a grid and shows the document's
' fenestration load totals with an hourly summer load chart. RefreshView walks every floorplan's
' walls and rooms and wraps each window, glass-construction door, skylight with positive area and
' generic window in a GlazingView subclass. The grid binds to those wrappers, whose string
' properties format construction, shading and load data for display. For editing, selected rows
' are mapped back through each wrapper's Source to CAD entities, which are handed to the
' properties dialog. ShowStep calls RefreshView after Show, so the list and totals are rebuilt
' each time the step opens; sortedBindingList is shared between RefreshView and the tooltip
' handler.
Imports Belderio.CAD.Document
Imports Belderio.Library
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Heatloss.ManualJ.Fenestration
Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Units
Imports Belderio.HeatLoss
Imports DevComponents.Tree
Imports Belderio.CAD
Imports Belderio.UI
Imports DevComponents.DotNetBar

Public Class MJFenestrationStep
    Implements IViewInterface


    ''' <summary>
    ''' Base row type for the grid. Subclasses supply the descriptive columns from their own source
    ''' object, while the five load columns below are computed here from the subclass's Load, and
    ''' each returns an empty string when Load is Nothing.
    ''' </summary>
    Public MustInherit Class GlazingView

        ''' <summary>
        ''' Set by the window wrapper (to the opening) and the skylight wrapper (to the room); the
        ''' generic window wrapper leaves it Nothing.
        ''' </summary>
        Protected m_Entity As FloorplanEntity

        ''' <summary>
        ''' Protected so only the load columns read it; each subclass returns the JLoad of its own
        ''' source object.
        ''' </summary>
        Protected MustOverride ReadOnly Property Load As JLoadResult

        MustOverride ReadOnly Property Floorplan As String
        MustOverride ReadOnly Property Room As String
        Public MustOverride ReadOnly Property Name As String
        Public MustOverride ReadOnly Property Size As String
        Public MustOverride ReadOnly Property RValue As String
        Public MustOverride ReadOnly Property UValue As String
        Public MustOverride ReadOnly Property SHGC As String
        Public MustOverride ReadOnly Property Exposure As String
        Public MustOverride ReadOnly Property Internal As String
        Public MustOverride ReadOnly Property Screen As String
        Public MustOverride ReadOnly Property External As String
        Public MustOverride ReadOnly Property Overhang As String
        Public MustOverride ReadOnly Property Foreground As String
        Public MustOverride ReadOnly Property Source As Object

        Public ReadOnly Property HeatingHTM As String
            Get
                If Load IsNot Nothing Then
                    ' "#0.00" always keeps two decimals and at least one integer digit, e.g. 1.5
                    ' gives "1.50" and 0.456 gives "0.46".
                    Return Load.Winter.HTM.ToString("#0.00")
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property CoolingHTM As String
            Get
                If Load IsNot Nothing Then
                    Return Load.Summer.HTM.ToString("#0.00")
                End If
                Return String.Empty
            End Get
        End Property
        Public ReadOnly Property Heating As String
            Get
                If Load IsNot Nothing Then
                    Return Load.Winter.Heatloss.ToString(App.AW.MeasureDisplayTemplates.HeatlossTemplate)
                End If
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property Cooling As String
            Get
                If Load IsNot Nothing Then
                    Return Load.Summer.HeatGain.ToString(App.AW.MeasureDisplayTemplates.HeatlossTemplate)
                End If
                Return String.Empty
            End Get
        End Property
        Public ReadOnly Property Peak As String
            Get
                If Load IsNot Nothing Then
                    ' Combines the peak summer gain with the peak hour text from the summer AED
                    ' curve, giving a string of the form "<gain> (<hour text>)".
                    Return Load.Summer.HeatGain_Peak.ToString(App.AW.MeasureDisplayTemplates.HeatlossTemplate) & " (" & Load.Summer.AEDCurve.PeakLoadHrText & ")"
                End If
                Return String.Empty
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Wraps any WallOpening; RefreshView uses it for both windows and glass doors, so members must
    ''' cope with either type.
    ''' </summary>
    Public Class GlazingViewWindow
        Inherits GlazingView

        Private m_o As WallOpening
        Public Sub New(ByVal window As WallOpening)
            MyBase.New()
            m_o = window
            ' The same object is stored as the base entity so Floorplan can read its floorplan
            ' through FloorplanEntity.
            m_Entity = window
        End Sub


        Public Overrides ReadOnly Property Source As Object
            Get
                Return m_o
            End Get
        End Property
        Public Overrides ReadOnly Property Floorplan As String
            Get
                If m_Entity IsNot Nothing Then
                    If m_Entity.Floorplan IsNot Nothing Then
                        Return m_Entity.Floorplan.Name
                    End If
                End If
                Return String.Empty
            End Get
        End Property
        ''' <summary>
        ''' The room to the wall's left is preferred and the right room is used only when the left
        ''' is Nothing. Any exception, such as a missing parent wall or a missing right room, is
        ''' swallowed and yields an empty string.
        ''' </summary>
        Public Overrides ReadOnly Property Room As String
            Get
                Try
                    If m_o.ParentWall.LeftRoom IsNot Nothing Then
                        Return m_o.ParentWall.LeftRoom.Name
                    End If
                    Return m_o.ParentWall.RightRoom.Name
                Catch ex As Exception
                End Try
                Return String.Empty
            End Get
        End Property

        Protected Overrides ReadOnly Property Load As JLoadResult
            Get
                Return m_o.JLoad
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                ' The Door check comes first because doors reach this wrapper only with a window
                ' construction; for other openings the glazing style picks the label, and a style
                ' outside the three listed cases falls through to an empty string.
                If TypeOf m_o Is Door Then
                    Return "Glass Door"
                Else
                    Select Case m_o.GlazingAdjustments.Style
                        Case WindowStyle.Window
                            Return "Window"
                        Case WindowStyle.BayWindow
                            Return "Bay Window"
                        Case WindowStyle.GardenWindow
                            Return "Garden Window"
                    End Select
                End If
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property Size As String
            Get
                Return m_o.Width.ToString(App.AW.MeasureDisplayTemplates.ShortLengthTemplate) & " x " & _
                       m_o.Height.ToString(App.AW.MeasureDisplayTemplates.ShortLengthTemplate)
            End Get
        End Property

        Public Overrides ReadOnly Property RValue As String
            Get
                Return m_o.Construction.Rv.ToString(App.AW.MeasureDisplayTemplates.RValueTemplate)
            End Get
        End Property

        Public Overrides ReadOnly Property UValue As String
            Get
                Try
                    ' U is the reciprocal of R, e.g. Rv 2.0 gives U 0.5. Any exception from the
                    ' division or formatting leaves the column empty instead of failing the grid.
                    Dim u As Measure(Of UnitUValue) = 1 / m_o.Construction.Rv
                    Return u.ToString(App.AW.MeasureDisplayTemplates.UValueTemplate)
                Catch ex As Exception
                End Try
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property SHGC As String
            Get
                ' RefreshView only wraps doors whose construction is a JWindowConstruction, which
                ' this conversion relies on for door rows.
                Dim w As JWindowConstruction = m_o.Construction
                Return w.SHGC.ToString("0.00")
            End Get
        End Property

        Public Overrides ReadOnly Property Exposure As String
            Get
                Return GetExposure(m_o.ParentWall).ToString
            End Get
        End Property

        Public Overrides ReadOnly Property Internal As String
            Get
                If m_o.GlazingAdjustments.InternalShading = FabricScreenType.None Then
                    Return "None"
                End If
                ' In the "#0%)" format the percent sign scales by 100 and the closing parenthesis
                ' is literal, so a coverage of 0.5 appends "50%)" to produce "<shading> (50%)".
                Return m_o.GlazingAdjustments.InternalShading.ToString & " (" & m_o.GlazingAdjustments.InternalShadingCoverage.ToString("#0%)")
            End Get
        End Property

        Public Overrides ReadOnly Property Screen As String
            Get
                If m_o.GlazingAdjustments.InsectScreen = FabricScreenType.None Then
                    Return "None"
                End If
                Return m_o.GlazingAdjustments.InsectScreen.ToString & " (" & m_o.GlazingAdjustments.InsectScreenCoverage.ToString("#0%)")
            End Get
        End Property

        Public Overrides ReadOnly Property External As String
            Get
                ' Shown only when some coverage exists and the factor actually reduces gain; e.g.
                ' factor 0.4 with coverage 0.75 gives "0.40 (75%)", while coverage 0 or factor 1.0
                ' gives "None".
                If m_o.GlazingAdjustments.ExternalScreenCoverage > 0.0 And m_o.GlazingAdjustments.ExternalSunScreenFactor < 1.0 Then
                    Return m_o.GlazingAdjustments.ExternalSunScreenFactor.ToString("#0.00") & " (" & m_o.GlazingAdjustments.ExternalScreenCoverage.ToString("#0%)")
                End If
                Return "None"
            End Get
        End Property

        Public Overrides ReadOnly Property Overhang As String
            Get
                ' A zero or negative overhang depth counts as none; otherwise the text is
                ' "<depth>, <height> above." using the long length template.
                If m_o.GlazingAdjustments.Overhang > UnitLength.Zero Then
                    Return m_o.GlazingAdjustments.Overhang.ToString(App.AW.MeasureDisplayTemplates.LongLengthTemplate) & ", " & m_o.GlazingAdjustments.OverhangHeightAbove.ToString(App.AW.MeasureDisplayTemplates.LongLengthTemplate) & " above."
                End If
                Return "None"
            End Get
        End Property

        Public Overrides ReadOnly Property Foreground As String
            Get
                Return m_o.GlazingAdjustments.Foreground.ToString
            End Get
        End Property


    End Class

    ''' <summary>
    ''' Skylight rows. The room and floorplan names are copied in the constructor, so a rename only
    ''' appears after RefreshView builds new wrappers.
    ''' </summary>
    Public Class GlazingViewSkylight
        Inherits GlazingView

        Private m_Skylight As Skylight
        Private m_FloorplanName As String
        Private roomName As String
        Public Sub New(ByVal sky As Skylight, ByVal room As Room, ByVal floorplanName As String)
            MyBase.New()
            m_Skylight = sky
            m_FloorplanName = floorplanName
            roomName = room.Name
            m_Entity = room

        End Sub

        ''' <summary>
        ''' Returns the room rather than the skylight, so editing a skylight row opens the
        ''' properties of the room that holds it.
        ''' </summary>
        Public Overrides ReadOnly Property Source As Object
            Get
                Return m_Entity
            End Get
        End Property

        Public Overrides ReadOnly Property Exposure As String
            Get
                Return m_Skylight.Exposure.ToString
            End Get
        End Property

        ''' <summary>
        ''' Skylights have no external screen, overhang or insect screen columns here; those
        ''' properties return a fixed "None".
        ''' </summary>
        Public Overrides ReadOnly Property External As String
            Get
                Return "None"
            End Get
        End Property

        Public Overrides ReadOnly Property Foreground As String
            Get
                Return (m_Skylight.GlazingAdjustments.Foreground.ToString)
            End Get
        End Property

        Public Overrides ReadOnly Property Internal As String
            Get
                If m_Skylight.GlazingAdjustments.InternalShading = FabricScreenType.None Then
                    Return "None"
                End If
                Return m_Skylight.GlazingAdjustments.InternalShading.ToString & " (" & m_Skylight.GlazingAdjustments.InternalShadingCoverage.ToString("#0%)")
            End Get
        End Property

        Protected Overrides ReadOnly Property Load As JLoadResult
            Get
                Return m_Skylight.JLoad
            End Get
        End Property

        Public Overrides ReadOnly Property Overhang As String
            Get
                Return "None"
            End Get
        End Property

        Public Overrides ReadOnly Property Room As String
            Get
                Return roomName
            End Get
        End Property

        Public Overrides ReadOnly Property RValue As String
            Get
                Return m_Skylight.Construction.Rv.ToString(App.AW.MeasureDisplayTemplates.RValueTemplate)
            End Get
        End Property

        Public Overrides ReadOnly Property UValue As String
            Get
                Try
                    Dim u As Measure(Of UnitUValue) = 1 / m_Skylight.Construction.Rv
                    Return u.ToString(App.AW.MeasureDisplayTemplates.UValueTemplate)
                Catch ex As Exception
                End Try
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property Screen As String
            Get
                Return "None"
            End Get
        End Property

        Public Overrides ReadOnly Property SHGC As String
            Get
                Dim sk As JSkylightConstruction = m_Skylight.Construction
                Return sk.SHGC.ToString("#0.00")
            End Get
        End Property

        Public Overrides ReadOnly Property Size As String
            Get
                ' Skylights show an area instead of the width-by-height text used for wall
                ' openings.
                Return App.AW.MeasureDisplayTemplates.AreaTemplate.ValueUnitsText(m_Skylight.Area)
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Skylight"
            End Get
        End Property

        Public Overrides ReadOnly Property Floorplan As String
            Get
                Return m_FloorplanName
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Rows for windows on a room's additional generic heat-loss walls. No CAD entity is stored in
    ''' m_Entity; the floorplan and room names are read live from the room passed in.
    ''' </summary>
    Public Class GlazingViewGenericWindow
        Inherits GlazingView

        Private m_Room As Room
        Private genericWindow As GenericHeatlossSurfaces.GenericWindow

        Public Sub New(ByVal window As GenericHeatlossSurfaces.GenericWindow, ByVal room As Room)
            m_Room = room
            genericWindow = window
        End Sub

        Public Overrides ReadOnly Property Floorplan As String
            Get
                Return m_Room.Floorplan.Name
            End Get
        End Property

        Public Overrides ReadOnly Property Room As String
            Get
                Return m_Room.Name
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Window"
            End Get
        End Property

        Public Overrides ReadOnly Property Size As String
            Get
                Return App.AW.MeasureDisplayTemplates.AreaTemplate.ValueUnitsText(genericWindow.Area)
            End Get
        End Property

        Public Overrides ReadOnly Property RValue As String
            Get
                Return genericWindow.Construction.Rv.ToString(App.AW.MeasureDisplayTemplates.RValueTemplate)
            End Get
        End Property

        Public Overrides ReadOnly Property UValue As String
            Get
                Try
                    Dim u As Measure(Of UnitUValue) = 1 / genericWindow.Construction.Rv
                    Return u.ToString(App.AW.MeasureDisplayTemplates.UValueTemplate)
                Catch ex As Exception
                End Try
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property SHGC As String
            Get
                Dim w As IGlazingConstruction = genericWindow.Construction
                Return w.SHGC.ToString("#0.00")
            End Get
        End Property

        Public Overrides ReadOnly Property Exposure As String
            Get
                Return genericWindow.Exposure.ToString
            End Get
        End Property

        Public Overrides ReadOnly Property Internal As String
            Get
                If genericWindow.ManualJGlazingAdjustments.InternalShading = FabricScreenType.None Then
                    Return "None"
                End If
                Return genericWindow.ManualJGlazingAdjustments.InternalShading.ToString & " (" & genericWindow.ManualJGlazingAdjustments.InternalShadingCoverage.ToString("#0%)")
            End Get
        End Property

        Public Overrides ReadOnly Property Screen As String
            Get
                If genericWindow.ManualJGlazingAdjustments.InsectScreen = FabricScreenType.None Then
                    Return "None"
                End If
                Return genericWindow.ManualJGlazingAdjustments.InsectScreen.ToString & " (" & genericWindow.ManualJGlazingAdjustments.InsectScreenCoverage.ToString("#0%)")
            End Get
        End Property

        Public Overrides ReadOnly Property External As String
            Get
                If genericWindow.ManualJGlazingAdjustments.ExternalScreenCoverage > 0.0 And genericWindow.ManualJGlazingAdjustments.ExternalSunScreenFactor < 1.0 Then
                    Return genericWindow.ManualJGlazingAdjustments.ExternalSunScreenFactor.ToString("#0.00") & " (" & genericWindow.ManualJGlazingAdjustments.ExternalScreenCoverage.ToString("#0%)")
                End If
                Return "None"
            End Get
        End Property

        Public Overrides ReadOnly Property Overhang As String
            Get
                If genericWindow.ManualJGlazingAdjustments.Overhang > UnitLength.Zero Then
                    Return genericWindow.ManualJGlazingAdjustments.Overhang.ToString(App.AW.MeasureDisplayTemplates.LongLengthTemplate) & ", " & genericWindow.ManualJGlazingAdjustments.OverhangHeightAbove.ToString(App.AW.MeasureDisplayTemplates.LongLengthTemplate) & " above."
                End If
                Return "None"
            End Get
        End Property

        Public Overrides ReadOnly Property Foreground As String
            Get
                Return genericWindow.ManualJGlazingAdjustments.Foreground.ToString
            End Get
        End Property

        ''' <summary>
        ''' Returns the generic window itself, which is not a FloorplanEntity, so EditWindows walks
        ''' up its parents to find the owning room.
        ''' </summary>
        Public Overrides ReadOnly Property Source As Object
            Get
                Return genericWindow
            End Get
        End Property

        Protected Overrides ReadOnly Property Load As JLoadResult
            Get
                Return genericWindow.JLoad
            End Get
        End Property

    End Class


    ''' <summary>
    ''' The EditColumn click runs the same edit path as the multiple-edit button, acting on the
    ''' grid's current selection.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        AddHandler EditColumn.Click, AddressOf Buttonclick

    End Sub

    Private ReadOnly Property Control As Windows.Forms.Control Implements IViewInterface.Control
        Get
            Return Me
        End Get
    End Property


    Private ReadOnly Property HelpTopicID As String Implements IViewInterface.HelpTopicID
        Get
            Return "/RadiantHeating/CAD_and_Data_Views.htm"
        End Get
    End Property

    Public Sub HideStep() Implements IViewInterface.HideStep
        Hide()
    End Sub

    Private ReadOnly Property ID As String Implements IViewInterface.ID
        Get
            Return "MJGLAZING"
        End Get
    End Property


    Private ReadOnly Property Image As Drawing.Image Implements IViewInterface.Image
        Get
            Return ToolIcons.Table_32
        End Get
    End Property


    ''' <summary>
    ''' Enabled exactly when visible.
    ''' </summary>
    Private ReadOnly Property IsEnabled As Boolean Implements IViewInterface.IsEnabled
        Get
            Return IsVisible
        End Get
    End Property

    ''' <summary>
    ''' The step is offered only while a document is open and the add-on is in Manual J mode;
    ''' RefreshView depends on this since it reads CurrentDocument without a check.
    ''' </summary>
    Private ReadOnly Property IsVisible As Boolean Implements IViewInterface.IsVisible
        Get
            If App.AW.CurrentDocument Is Nothing Then
                Return False
            End If
            If LoopCADAddOnBase.Instance.IsManualJ Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public Sub LeaveStep() Implements IViewInterface.LeaveStep

    End Sub
    ''' <summary>
    ''' Replaced by a new list on every RefreshView; the tooltip handler reads its Count to bound
    ''' row indexes.
    ''' </summary>
    Private sortedBindingList As SortedBindingList(Of GlazingView)
    ''' <summary>
    ''' Rebuilds the rows in two passes, first wall openings per floorplan, then skylights and
    ''' generic windows per room, and then recomputes the summary labels and chart. Rows are added
    ''' in that order; the number-aware string sort applies when the list is sorted.
    ''' </summary>
    Public Sub RefreshView() Implements IViewInterface.RefreshView
        sortedBindingList = New SortedBindingList(Of GlazingView)
        sortedBindingList.SetStringSortMethod(SortedBindingList.EStringSearchMethod.Sort_ByNumber)
        For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            For Each floorWall As Wall In floorplan.Walls
                ' Each Window is wrapped as a WallOpening, so the shared wrapper reads its
                ' construction and glazing adjustments.
                For Each win As Window In floorWall.Windows
                    Dim newgw As New GlazingViewWindow(win)
                    sortedBindingList.Add(newgw)
                Next
                For Each wallDoor As Door In floorWall.Doors
                    ' Only doors with a window construction count as glazing; other doors are
                    ' skipped, which keeps the SHGC conversion in GlazingViewWindow valid.
                    If TypeOf wallDoor.Construction Is JWindowConstruction Then
                        Dim newgd As New GlazingViewWindow(wallDoor)
                        sortedBindingList.Add(newgd)
                    End If
                Next
            Next
        Next

        For Each floorplan As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            For Each rm As Room In floorplan.Rooms
                For Each s As Skylight In rm.Skylights
                    ' Skylights with zero area are left out, so placeholder skylights add no rows.
                    If s.Area > UnitArea.Zero Then
                        Dim gv As New GlazingViewSkylight(s, rm, floorplan.Name)
                        sortedBindingList.Add(gv)
                    End If
                Next
                ' Generic windows hang off each room's additional heat-loss walls rather than
                ' floorplan walls, so they are collected in the room pass.
                For Each genericWall As GenericHeatlossSurfaces.GenericWall In rm.AdditionalHeatlossSurfaces.Walls
                    For Each win As GenericHeatlossSurfaces.GenericWindow In genericWall.Windows
                        Dim gw As New GlazingViewGenericWindow(win, rm)
                        sortedBindingList.Add(gw)
                    Next
                Next
            Next
        Next

        ' With automatic columns off, the grid shows only the columns already defined on it
        ' instead of one per public GlazingView property.
        GlazingGridView.AutoGenerateColumns = False
        GlazingGridView.DataSource = sortedBindingList

        ' The totals come from a fresh whole-document load calculation, not from summing the row
        ' loads, so they reflect the document at the time of this refresh.
        Dim ct = ManualJLoadCalculation.CalculateLoad(App.AW.CurrentDocument)
        Dim jload = ct.AllRooms.FenestrationLoad()
        Dim peaks As JAEDCurve = jload.Summer.AEDCurve

        ' These labels use the input templates, while the grid columns format with the display
        ' templates.
        CoolingLoadLabel.SetValue(jload.Summer.HeatGain, App.AW.MeasureInputTemplates.HeatLossTemplate)
        HeatLossLabel.SetValue(jload.Winter.Heatloss, App.AW.MeasureInputTemplates.HeatLossTemplate)
        PeakLoadLabel.SetValue(jload.Summer.HeatGain_Peak, App.AW.MeasureInputTemplates.HeatLossTemplate)
        ExcursionLabel.SetValue(jload.Summer.AEDCurve.ExcursionAdjustmentLoad, App.AW.MeasureInputTemplates.HeatLossTemplate)

        ' Collects one point per hour from MinHour to MaxHour inclusive, converted to Btu/h so the
        ' chart and its control lines share one unit.
        Dim hourlist As New List(Of Double)
        For i = JAEDCurve.MinHour To JAEDCurve.MaxHour
            hourlist.Add(peaks.HourlyLoad(i).ConvertTo(UnitPower.Btu_per_Hour))
        Next
        MicroChart1.DataPoints = hourlist
        MicroChart1.LineChartStyle.ControlLine1StartValue = peaks.AverageLoad.ConvertTo(UnitPower.Btu_per_Hour)
        MicroChart1.LineChartStyle.ControlLine1EndValue = peaks.AverageLoad.ConvertTo(UnitPower.Btu_per_Hour)
        MicroChart1.LineChartStyle.ControlLine2StartValue = peaks.ExcursionLimit.ConvertTo(UnitPower.Btu_per_Hour)
        MicroChart1.LineChartStyle.ControlLine2EndValue = peaks.ExcursionLimit.ConvertTo(UnitPower.Btu_per_Hour)

    End Sub

    ''' <summary>
    ''' Handler for the EditColumn click wired in the constructor; it edits the current selection
    ''' regardless of which row's cell was clicked.
    ''' </summary>
    Sub Buttonclick(ByVal sender As Object, ByVal e As EventArgs)
        EditWindows()
    End Sub

    ''' <summary>
    ''' Show runs before RefreshView, so the form is visible while rows and totals are rebuilt.
    ''' </summary>
    Public Sub ShowStep() Implements IViewInterface.ShowStep
        Show()
        RefreshView()
    End Sub

    Private ReadOnly Property Title As String Implements IViewInterface.Title
        Get
            Return "Glazing"
        End Get
    End Property

    ''' <summary>
    ''' A new empty collection on each call; the step adds no tool palettes.
    ''' </summary>
    Private ReadOnly Property ToolPalettes As ToolPaletteCollection Implements IViewInterface.ToolPalettes
        Get
            Return New ToolPaletteCollection()
        End Get
    End Property

    ''' <summary>
    ''' Always reports the step as not validated.
    ''' </summary>
    Public Function ValidateStep() As Boolean Implements IViewInterface.ValidateStep
        Return False
    End Function

    ''' <summary>
    ''' Converts selected rows into entities for the properties dialog. Window, door and skylight
    ''' rows expose a FloorplanEntity and are added directly; generic windows are resolved to the
    ''' Room three parents up, and any failure in that walk skips the row. A room can be added once
    ''' for each selected row that resolves to it.
    ''' </summary>
    Private Sub EditWindows()
        Dim entities As New EntityCollection()

        For Each r As DataGridViewRow In GlazingGridView.SelectedRows
            ' DataBoundItem is an Object and is converted implicitly to the wrapper type bound in
            ' RefreshView.
            Dim view As GlazingView = r.DataBoundItem
            If TypeOf view.Source Is FloorplanEntity Then
                entities.Add(CType(view.Source, CADEntity))
            End If
            If TypeOf view.Source Is GenericHeatlossSurfaces.GenericWindow Then
                Dim gw As GenericHeatlossSurfaces.GenericWindow = view.Source
                Try
                    If TypeOf gw.Parent.Parent.Parent Is Room Then
                        entities.Add(gw.Parent.Parent.Parent)
                    End If
                Catch
                End Try
            End If
        Next
        ' The dialog opens only when at least one entity was collected. Its result is not acted on
        ' here, so the grid keeps its current wrappers until RefreshView runs again.
        If entities.Count > 0 Then
            Using d As New EntityPropertiesDialog()
                If d.ShowDialog(entities) = DialogResult.OK Then
                End If
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Guards EditWindows so the dialog path runs only with at least one selected row; the popup's
    ''' Edit item also routes here.
    ''' </summary>
    Private Sub EditMultipleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EditMultipleButton.Click
        If GlazingGridView.SelectedRows.Count > 0 Then
            EditWindows()
        End If
    End Sub

    Private Sub GlazingGridView_CellToolTipTextNeeded(sender As Object, e As DataGridViewCellToolTipTextNeededEventArgs) Handles GlazingGridView.CellToolTipTextNeeded

        Try
            ' Header cells report index -1 and get no tooltip; data cells show their formatted
            ' value as the tooltip, and any exception while reading a cell clears the tooltip
            ' instead of propagating.
            If Not e.RowIndex = -1 And Not e.ColumnIndex = -1 Then
                If e.RowIndex >= 0 And e.ColumnIndex >= 0 And e.RowIndex < sortedBindingList.Count Then
                    e.ToolTipText = GlazingGridView.Item(e.ColumnIndex, e.RowIndex).FormattedValue
                Else
                    e.ToolTipText = GlazingGridView.Item(e.ColumnIndex, e.RowIndex).FormattedValue
                End If
            End If
        Catch
            e.ToolTipText = ""
        End Try

    End Sub

    ''' <summary>
    ''' A right click on a data cell makes it current and opens the popup at the matching screen
    ''' point; HitTest returns -1 for headers or empty space, which blocks the popup there.
    ''' </summary>
    Private Sub GlazingGridView_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GlazingGridView.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim x As Integer = GlazingGridView.HitTest(e.Location.X, e.Location.Y).RowIndex
            Dim y As Integer = GlazingGridView.HitTest(e.Location.X, e.Location.Y).ColumnIndex
            If x >= 0 And y >= 0 Then
                GlazingGridView.CurrentCell = GlazingGridView.Rows(x).Cells(y)
                Dim p As Point = GlazingGridView.PointToScreen(New Point(e.Location.X, e.Location.Y))
                ShowGridPopup(p)
            End If
        End If
    End Sub

    Private Sub ShowGridPopup(ByVal point As Point)
        Dim items As List(Of BaseItem) = BuildGridPopup()
        App.AW.ShowPopup(items, point)
    End Sub

    ''' <summary>
    ''' Builds a single "Edit..." item wired to the multiple-edit handler, so it does nothing unless
    ''' rows are selected. On any exception the function returns Nothing instead of a list.
    ''' </summary>
    Private Function BuildGridPopup() As List(Of BaseItem)
        Dim lst As New List(Of BaseItem)
        Try

            Dim editbutton As New ButtonItem("EditSelections", "Edit...")
            AddHandler editbutton.Click, AddressOf EditMultipleButton_Click
            lst.Add(editbutton)

            Return lst
        Catch
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The multiple-edit button appears only when more than one row is selected; a single row is
    ''' edited through the EditColumn or the right-click popup.
    ''' </summary>
    Private Sub GlazingGridView_SelectionChanged(sender As Object, e As EventArgs) Handles GlazingGridView.SelectionChanged
        If GlazingGridView.SelectedRows.Count > 1 Then
            EditMultipleButton.Visible = True
        Else
            EditMultipleButton.Visible = False
        End If
    End Sub
End Class
