' A tool palette control that offers itself to the host through IToolPalette and turns each button
' click into a drawing operation or command started on the main form. Each preset shape button
' builds a fixed list of vertices, wraps it in a polygon and starts a drag operation anchored at
' the origin, so the user places a ready-made outline. Other buttons start boundary, hole, room
' object or jog drawing, or run property and background commands. The handlers share no fields and
' reach the document only through the application workspace.
Imports Belderio.CAD
Imports Belderio.CAD.Application

Public Class SnowMeltTools
    Implements IToolPalette
    ''' <summary>
    ''' Plain auto-property that the palette host reads and writes; nothing in this class uses it.
    ''' </summary>
    Private Property LayoutData As String Implements IToolPalette.LayoutData

    ''' <summary>
    ''' The default width is the control's width when the host reads it, which is the designer width
    ''' unless something has resized it.
    ''' </summary>
    Private ReadOnly Property DefaultWidth As Integer Implements IToolPalette.DefaultWidth
        Get
            Return Me.Width
        End Get
    End Property
    ''' <summary>
    ''' No icon is supplied for this palette.
    ''' </summary>
    Private ReadOnly Property Image As System.Drawing.Image Implements IToolPalette.Image
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Fixed key for this palette, distinct from the Title shown to the user.
    ''' </summary>
    Private ReadOnly Property ID As String Implements IToolPalette.ID
        Get
            Return "SNOWMELTTOOLS"
        End Get
    End Property
    Private ReadOnly Property Title As String Implements IToolPalette.Title
        Get
            Return "Draw Snow Melt Areas"
        End Get
    End Property
    ''' <summary>
    ''' The palette's own control is what the host embeds.
    ''' </summary>
    Private ReadOnly Property Control As System.Windows.Forms.Control Implements IToolPalette.Control
        Get
            Return Me
        End Get
    End Property
    ''' <summary>
    ''' Only starts the boundary operation when the current view is a SnowMeltStep; in any other
    ''' view the click does nothing.
    ''' </summary>
    Private Sub DrawRoom(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawWallButton.Click
        If TypeOf App.ApplicationWorkspace.CurrentView Is SnowMeltStep Then
            App.AW.MainForm.StartDrawingOperation(New DrawSnowMeltBoundaryOperation)
        End If
    End Sub

    Public Sub Disable() Implements IToolPalette.Disable

    End Sub

    Public Sub Enable() Implements IToolPalette.Enable

    End Sub

    ''' <summary>
    ''' Not attached to any button by a Handles clause here; a 48 by 48 window is wrapped in an
    ''' OpeningEditor and dragged, with Nothing as the second argument.
    ''' </summary>
    Private Sub AddWindow(ByVal sender As System.Object, ByVal e As System.EventArgs)
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DragEntityBase(New OpeningEditor(New Belderio.CAD.Document.DrawingEntities.Window(48, 48)), Nothing))
    End Sub

    ''' <summary>
    ''' Same as AddWindow but with a 32 by 72 door.
    ''' </summary>
    Private Sub AddDoor(ByVal sender As System.Object, ByVal e As System.EventArgs)
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DragEntityBase(New OpeningEditor(New Belderio.CAD.Document.DrawingEntities.Door(32, 72)), Nothing))
    End Sub

    ''' <summary>
    ''' Unlike DrawRoom, this passes True to the operation and does not check the current view
    ''' first.
    ''' </summary>
    Private Sub DrawRoomBoundary(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawBoundaryButton.Click
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DrawSnowMeltBoundaryOperation(True))
    End Sub

    Private Sub AddPortListButton(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem2.Click

    End Sub

    ''' <summary>
    ''' Preset square of 120 by 120 with one corner at the origin.
    ''' </summary>
    Private Sub AddRectangle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RectangleButton.Click
        Dim Polygon As New Geometry.PointCollection
        Polygon.AddNew(0, 0)
        Polygon.AddNew(0, 120)
        Polygon.AddNew(120, 120)
        Polygon.AddNew(120, 0)
        App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(New Geometry.Polygon(Polygon), Geometry.PointG.Origin))
    End Sub

    Private Sub AddObjectRoom(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawObjectButton.Click
        App.ApplicationWorkspace.MainForm.StartDrawingOperation(New DrawRoomObject)
    End Sub

    ''' <summary>
    ''' Six-sided preset that reaches 300 along x and dips below the x axis at (216, -96), so its
    ''' outline is not confined to positive coordinates.
    ''' </summary>
    Private Sub AddAngle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AngledButton.Click
        Dim Polygon As New Geometry.PointCollection
        Polygon.AddNew(0, 0)
        Polygon.AddNew(0, 120)
        Polygon.AddNew(180, 120)
        Polygon.AddNew(300, 0)
        Polygon.AddNew(216, -96)
        Polygon.AddNew(120, 0)
        App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(New Geometry.Polygon(Polygon), Geometry.PointG.Origin))
    End Sub

    ''' <summary>
    ''' A 120 by 180 rectangle with a 60 by 60 notch cut from the right side between y 60 and 120,
    ''' giving an area of 21600 - 3600 = 18000.
    ''' </summary>
    Private Sub AddCShape(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CShapeButton.Click
        Dim Polygon As New Geometry.PointCollection
        Polygon.AddNew(0, 0)
        Polygon.AddNew(0, 180)
        Polygon.AddNew(120, 180)
        Polygon.AddNew(120, 120)
        Polygon.AddNew(60, 120)
        Polygon.AddNew(60, 60)
        Polygon.AddNew(120, 60)
        Polygon.AddNew(120, 0)
        App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(New Geometry.Polygon(Polygon), Geometry.PointG.Origin))

    End Sub

    ''' <summary>
    ''' A 120 square with its lower right 60 by 60 quarter removed, so the area is 14400 - 3600 =
    ''' 10800.
    ''' </summary>
    Private Sub AddLShape(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LShapeButton.Click
        Dim Polygon As New Geometry.PointCollection
        Polygon.AddNew(0, 0)
        Polygon.AddNew(0, 120)
        Polygon.AddNew(120, 120)
        Polygon.AddNew(120, 60)
        Polygon.AddNew(60, 60)
        Polygon.AddNew(60, 0)
        App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(New Geometry.Polygon(Polygon), Geometry.PointG.Origin))
    End Sub

    ''' <summary>
    ''' A 180 wide bar from y 60 to 120 with a 60 wide stem below it; the first vertex is (60, 0),
    ''' not the origin.
    ''' </summary>
    Private Sub AddTShape(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TShapeButton.Click
        Dim Polygon As New Geometry.PointCollection
        Polygon.AddNew(60, 0)
        Polygon.AddNew(60, 60)
        Polygon.AddNew(0, 60)
        Polygon.AddNew(0, 120)
        Polygon.AddNew(180, 120)
        Polygon.AddNew(180, 60)
        Polygon.AddNew(120, 60)
        Polygon.AddNew(120, 0)
        App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(New Geometry.Polygon(Polygon), Geometry.PointG.Origin))
    End Sub

    ''' <summary>
    ''' The top edge runs 0 to 120 and the bottom edge 0 to 180, so only the right side slants.
    ''' </summary>
    Private Sub AddTrapazoid(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrapazoidButton.Click
        Dim Polygon As New Geometry.PointCollection
        Polygon.AddNew(0, 0)
        Polygon.AddNew(0, 120)
        Polygon.AddNew(120, 120)
        Polygon.AddNew(180, 0)
        App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(New Geometry.Polygon(Polygon), Geometry.PointG.Origin))
    End Sub

    ''' <summary>
    ''' A 120 square whose top right corner is cut off along the line from (60, 120) to (120, 60).
    ''' </summary>
    Private Sub Add5Sided(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiveSidedButton.Click
        Dim Polygon As New Geometry.PointCollection
        Polygon.AddNew(0, 0)
        Polygon.AddNew(0, 120)
        Polygon.AddNew(60, 120)
        Polygon.AddNew(120, 60)
        Polygon.AddNew(120, 0)
        App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(New Geometry.Polygon(Polygon), Geometry.PointG.Origin))
    End Sub

    ''' <summary>
    ''' Three stacked 60-high bands stepping right: x 0 to 120, then 60 to 120, then 60 to 180.
    ''' </summary>
    Private Sub AddSShape(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SShapeButton.Click
        Dim Polygon As New Geometry.PointCollection
        Polygon.AddNew(0, 0)
        Polygon.AddNew(0, 60)
        Polygon.AddNew(60, 60)
        Polygon.AddNew(60, 180)
        Polygon.AddNew(180, 180)
        Polygon.AddNew(180, 120)
        Polygon.AddNew(120, 120)
        Polygon.AddNew(120, 0)
        App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(New Geometry.Polygon(Polygon), Geometry.PointG.Origin))
    End Sub

    ''' <summary>
    ''' A 120 by 180 rectangle whose right side bulges out to x = 150 between y 30 and 150, with 45
    ''' degree edges joining the bulge.
    ''' </summary>
    Private Sub AddEightSided(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EightSidedButton.Click
        Dim Polygon As New Geometry.PointCollection
        Polygon.AddNew(0, 0)
        Polygon.AddNew(0, 180)
        Polygon.AddNew(120, 180)
        Polygon.AddNew(120, 150)
        Polygon.AddNew(150, 120)
        Polygon.AddNew(150, 60)
        Polygon.AddNew(120, 30)
        Polygon.AddNew(120, 0)
        App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(New Geometry.Polygon(Polygon), Geometry.PointG.Origin))
    End Sub

    ''' <summary>
    ''' Any ButtonItem click in this panel refreshes the current view; clicks from other item types
    ''' are ignored.
    ''' </summary>
    Private Sub ButtonItem_Click(sender As Object, e As EventArgs) Handles FloorplanActionsPanel.ItemClick
        If TypeOf (sender) Is DevComponents.DotNetBar.ButtonItem Then
            App.AW.CurrentView.RefreshView()
        End If
    End Sub
    ''' <summary>
    ''' The custom size work is delegated entirely to the command.
    ''' </summary>
    Private Sub AddCustomSize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomSizeButton.Click
        Dim Command As New AddCustomSnowMeltAreaCommand
        Command.Execute()
    End Sub

    Private Sub Command_SnowMeltProperties(ByVal sender As Object, ByVal e As EventArgs) Handles SnowMeltPropertiesButton.Click
        Dim entity = EditorFunctions.GetSelectedEntities()
        entity = entity.FilterByType(GetType(Document.DrawingEntities.SnowMeltArea))
        ' If no selected entity is a snow melt area but the floorplan has exactly one, that area
        ' is used, so a single-area plan needs no selection; with two or more areas the user must
        ' select one.
        If entity.Count = 0 And App.AW.CurrentDocument.CurrentFloorplan.SnowMeltAreas.Count = 1 Then entity.Add(App.AW.CurrentDocument.CurrentFloorplan.SnowMeltAreas.Item(0))
        If entity.Count > 0 Then
            Dim UC As New ShowEntityPropertiesCommand(entity)
            UC.Execute()
        Else
            ' Reached when nothing usable was selected and the floorplan has zero or several snow
            ' melt areas.
            MsgBox("You must select a snow melt area.", , "Snow Melt Properties")
        End If
    End Sub

    Private Sub DrawHoles(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawHolesButton.Click
        App.AW.MainForm.StartDrawingOperation(New DrawHoleOperation)
    End Sub

    Private Sub Command_DWGBackgroundSettings(ByVal sender As Object, ByVal e As EventArgs) Handles BackgroundSettingsButton.Click
        Dim c As New ShowBackGroundSettingsCommand
        c.Execute()
    End Sub

    Private Sub AddJog(sender As Object, e As EventArgs) Handles InsertJogButton.Click
        App.AW.MainForm.StartDrawingOperation(New InsertWallJogOperation)
    End Sub

    ''' <summary>
    ''' The shortcut has to be added after InitializeComponent, because DrawBoundaryButton is only
    ''' created there; Ctrl+D then triggers DrawRoomBoundary.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DrawBoundaryButton.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlD)
    End Sub
End Class
