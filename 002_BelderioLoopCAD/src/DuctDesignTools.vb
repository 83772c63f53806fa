' Provides the "Duct Tools" palette, whose buttons start interactive drawing operations, run
' layout and calculation commands, and manage which other floorplans show their duct outlines on
' the current one. Placement buttons wrap a new entity in an editor and pass it to the main form's
' drawing operation. The other buttons create and execute a command object on the spot. The
' floorplan outline popup is rebuilt each time it opens, and its items are handled by a panel-wide
' click handler that toggles list membership.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Toolbox
Imports Belderio.EnumHelper
Imports Belderio.Radiant
Imports Belderio.Units
Imports DevComponents.DotNetBar

Public Class DuctDesignTools

    Implements IToolPalette
    ''' <summary>
    ''' Workspace reference taken from the global App.AW in the constructor; declared WithEvents so
    ''' workspace events can be handled here.
    ''' </summary>
    Private WithEvents m_App As ApplicationWorkspaceClass

    Public Sub New()

        InitializeComponent()
        m_App = App.AW

        ' The debug setup button exists on every palette but is shown and clickable only while the
        ' workspace is in prototype mode.
        DebugSetupDucts.Enabled = App.AW.PrototypeMode
        DebugSetupDucts.Visible = App.AW.PrototypeMode
    End Sub
    Public Sub Disable() Implements IToolPalette.Disable


    End Sub
    Public Sub Enable() Implements IToolPalette.Enable

    End Sub
    Private Sub AddSupplyButton_Click(sender As Object, e As EventArgs) Handles AddSupplyButton.Click

        ' The supply grill starts from the document's default grill, so its settings follow the
        ' current document; the drag operation lets the user position it before it is placed.
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DragEntityBase(New AirGrillEditor(Document.SupplyAirGrill.DefaultGrill(App.AW.CurrentDocument)), Nothing))

    End Sub
    Private Sub CalculateButton_Click(sender As Object, e As EventArgs) Handles CalculateButton.Click


        ' Commands run immediately on click; nothing is kept for later use.
        Dim cmd As New UpdateRadiantCalculationsCommand
        cmd.Execute()
    End Sub
    Private Sub LayoutSupplyGrills_Click(sender As Object, e As EventArgs) Handles LayoutSupplyGrills.Click
        Dim cmd As New LayoutSupplyGrillsCommand
        cmd.Execute()
    End Sub
    Private Sub LayoutCurrentRoomButtonItem_Click(sender As Object, e As EventArgs) Handles LayoutCurrentRoomButtonItem.Click
        Dim cmd As New LayoutCurrentRoomSupplyGrillsCommand
        cmd.Execute()
    End Sub
    Private Sub LayoutAllRoomsButtonItem_Click(sender As Object, e As EventArgs) Handles LayoutAllRoomsButtonItem.Click
        Dim cmd As New LayoutAllSupplyGrillsCommand
        cmd.Execute()
    End Sub
    Private Sub AddAirHandlerButton_Click(sender As Object, e As EventArgs) Handles AddAirHandlerButton.Click
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New AddAirHandlerOperation)
    End Sub
    Private Sub DrawDuctButton_Click(sender As Object, e As EventArgs) Handles DrawDuctButton.Click

        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DrawDuctOperation)

    End Sub

    Private Sub AddReturnButton_Click(sender As Object, e As EventArgs) Handles AddReturnButton.Click
        ' Same placement path as the supply button, but seeded with the document's default return
        ' grill.
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DragEntityBase(New AirGrillEditor(Document.ReturnAirGrill.DefaultGrill(App.AW.CurrentDocument)), Nothing))

    End Sub

    Private Sub DuctFloorplanOutlines_PopupOpen(sender As Object, e As PopupOpenEventArgs) Handles DuctFloorplanOutlines.PopupOpen

        ' Clearing first keeps items from piling up, since this runs on every popup open.
        DuctFloorplanOutlines.SubItems.Clear()

        For Each fpd In App.AW.CurrentDocument.Floorplans
            ' The current floorplan is left out because it would only be listing itself as an
            ' outline source.
            If fpd Is App.AW.CurrentDocument.CurrentFloorplan Then Continue For
            Dim Item As New ButtonItem(fpd.Name, fpd.Name)
            Item.Text = fpd.Name
            ' The Tag carries the floorplan object so the click handler can find it again without
            ' matching names.
            Item.Tag = fpd
            If App.AW.CurrentDocument.CurrentFloorplan.FloorplanDuctOutlines.Contains(fpd) Then
                Item.Checked = True
            End If
            Item.Visible = True
            Item.Enabled = True
            DuctFloorplanOutlines.SubItems.Add(Item)
        Next

    End Sub

    ''' <summary>
    ''' ItemClick fires for any item on the panel, so the sender and its parent are checked to act
    ''' only on entries in the outline popup. A click toggles membership: if floorplan B is already
    ''' listed it is removed, otherwise it is added.
    ''' </summary>
    Private Sub DuctFloorplanOutlines_Click(sender As Object, e As EventArgs) Handles DuctToolsPanel.ItemClick

        If TypeOf sender Is ButtonItem Then
            Dim item As ButtonItem = sender
            If item.Parent Is DuctFloorplanOutlines Then
                Dim fpd As FloorplanDrawing = item.Tag
                If Not App.AW.CurrentDocument.CurrentFloorplan.FloorplanDuctOutlines.Contains(fpd) Then
                    App.AW.CurrentDocument.CurrentFloorplan.FloorplanDuctOutlines.Add(fpd)
                Else
                    App.AW.CurrentDocument.CurrentFloorplan.FloorplanDuctOutlines.Remove(fpd)
                End If
                ' Redraw so the added or removed outlines appear at once.
                App.AW.CurrentView.RefreshView()
            End If
        End If

    End Sub

    Private Sub AddRiseButton_Click(sender As Object, e As EventArgs) Handles AddRiserButton.Click
        ' Risers are always created with the SupplyAir subtype from this button.
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DragEntityBase(New AirDuctRiserEditor(New DrawingEntities.DuctRiser(ConnectorSystemSubType.SupplyAir)), Nothing))

    End Sub

    Private Sub GrillSettingsDialog_Click(sender As Object, e As EventArgs) Handles GrillSettingsDialog.Click
        Dim frm As New ManualD.Fittings.Defaults.AirGrillDefaultsDialog
        frm.ShowDialog()
    End Sub

    Private Sub DebugSetupDucts_Click(sender As Object, e As EventArgs) Handles DebugSetupDucts.Click
        ' The transaction groups the default settings and the heating type change into one
        ' committed step tied to the current view.
        App.AW.CurrentDocument.BeginTransaction("DEBUG: Setup Duct Properties", App.AW.MainForm.CurrentView.ID)

        SetHeatCADDesignDefaults(App.AW.CurrentDocument.DesignSettings)

        ' Forced air is set even when the defaults below were skipped or failed.
        App.AW.CurrentDocument.DesignSettings.HeatingType = HeatLoss.HeatingType.ForcedAir

        App.AW.CurrentDocument.CommitTransaction()
    End Sub

    ''' <summary>
    ''' Applies Manual J defaults only when the current document's method is not already Manual J.
    ''' It sets room temperatures (70 degrees heating, 75 degrees cooling), takes the first design
    ''' location returned for "Chicago", and copies that location's mean soil temperature. Any
    ''' exception is caught and ignored, so fields set before the failure remain.
    ''' </summary>
    Private Sub SetHeatCADDesignDefaults(designDefaults As DesignDefaults)
        Try
            If Not App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = ManualJHeatloss.MethodID Then
                designDefaults.HeatlossMethodID = ManualJHeatloss.MethodID
                designDefaults.RoomTempAboveGrade = 70 * UnitTemperature.Fahernheit
                designDefaults.RoomTempBasement = 70 * UnitTemperature.Fahernheit
                designDefaults.RoomCoolingTempBasement = 75 * UnitTemperature.Fahernheit
                designDefaults.RoomCoolingTempAboveGrade = 75 * UnitTemperature.Fahernheit
                Dim heatlossMethod As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(designDefaults.HeatlossMethodID)

                designDefaults.DesignLocation = heatlossMethod.DesignLocations.FilterByCity("Chicago")(0)
                designDefaults.SoilTemperature = designDefaults.DesignLocation.MeanSoilTemp
            End If
        Catch
        End Try
    End Sub

    Private Property LayoutData As String Implements IToolPalette.LayoutData

    ''' <summary>
    ''' The default width is the control's current width.
    ''' </summary>
    Private ReadOnly Property DefaultWidth As Integer Implements IToolPalette.DefaultWidth
        Get
            Return Me.Width
        End Get
    End Property

    Private ReadOnly Property Image As Drawing.Image Implements IToolPalette.Image
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ID As String Implements IToolPalette.ID
        Get
            ' Fixed identifier for this palette.
            Return "DUCTDESIGNTOOLS"
        End Get
    End Property

    Private ReadOnly Property Title As String Implements IToolPalette.Title
        Get
            Return "Duct Tools"
        End Get
    End Property

    Private ReadOnly Property Control As Windows.Forms.Control Implements IToolPalette.Control
        Get
            ' The palette hosts itself as its own control.
            Return Me
        End Get
    End Property
End Class
