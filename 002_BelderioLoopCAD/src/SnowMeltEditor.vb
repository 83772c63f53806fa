' Edits one snow-melt area on the floorplan: moving it as a whole, starting edge drags from its
' grip points, and building its popup menu and tooltip. The constructor copies the area's edge
' vectors into a fixed snapshot (_currentState) and a working copy (_boundryVectors). StartDrag
' fills _snapData with the edges of unselected areas. During a drag, Translate rebuilds the
' working copy from the snapshot, GetTranslateSnap snaps the moved outline to _snapData, and
' IsEditValid rejects positions that cross it. Apply then writes the working copy back to the
' edges in one transaction, matching them by index.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application.Snap


Public Class SnowMeltEditor
    Inherits EntityEditor

    Private _selectedSnowMeltArea As SnowMeltArea
    ''' <summary>
    ''' Working copy of the edge vectors, in the same order as BoundingEdges. Apply and the drag
    ''' preview read it.
    ''' </summary>
    Private _boundryVectors As VectorCollection
    ''' <summary>
    ''' Edge vectors as they were when the editor was made. Every translation is measured from this.
    ''' </summary>
    Private _currentState As VectorCollection
    Private _snapData As SnapData
    Private _startPoint As PointG

    Public Sub New(ByVal snowMelt As SnowMeltArea)
        _selectedSnowMeltArea = snowMelt
        _currentState = New VectorCollection
        _boundryVectors = New VectorCollection
        For Each v As EdgeBase In _selectedSnowMeltArea.BoundingEdges
            _currentState.Add(v.Vector.Clone)
        Next
        ' The working copy starts equal to the snapshot, so Apply before any drag finds no
        ' movement and returns.
        _boundryVectors.Add(_currentState.Clone)

        _snapData = New SnapData
    End Sub

    Public ReadOnly Property SelectedSnowMelt As SnowMeltArea
        Get
            Return _selectedSnowMeltArea
        End Get
    End Property


    Public Overrides Sub StartDrag(ByVal startpoint As PointG)
        _startPoint = startpoint

        ' Dragging works only in the snow-melt view. Elsewhere StartDrag does nothing.
        If TypeOf App.AW.MainForm.CurrentView Is SnowMeltStep Then
            GetSnowMeltSnap()
            Dim grip As GripPoint = GripPointAtPoint(startpoint)
            ' A grip hands its edge to a separate EdgeEditor sub-operation. Pressing anywhere else
            ' drags the whole area through the base class.
            If grip?.OwnerObject IsNot Nothing Then
                Dim ee As New EdgeEditor(grip.OwnerObject)
                App.AW.MainForm.StartSubDrawingOperation(New DragEntityBase(ee, startpoint))
            Else
                MyBase.StartDrag(startpoint)
            End If
        End If

    End Sub

    Private Sub GetSnowMeltSnap()
        For Each edge As EdgeBase In App.AW.CurrentDocument.CurrentFloorplan.SnowMeltEdges
            ' Edges bordering a selected area are left out, so the area never snaps to itself or
            ' to areas moving with it.
            If Not App.AW.CurrentDocument.SelectedObjects.Contains(edge.LeftArea) And Not App.AW.CurrentDocument.SelectedObjects.Contains(edge.RightArea) Then
                _snapData.SnapVectors.Add(edge.Vector)
            End If
        Next


        _snapData.ApparentVectors.Add(_snapData.SnapVectors)
        _snapData.SnapPoints.AddPoints(_snapData.SnapVectors.Points.Clone)
    End Sub

    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            Dim gg As New EditorThingCollection
            Dim c As Integer
            Dim offset As PointG

            ' Each edge gives two grips, its midpoint then its Point1, numbered from 1. A
            ' four-edge area gets grips "1" to "8", and the odd numbers are midpoints.
            For Each e As EdgeBase In _selectedSnowMeltArea.BoundingEdges
                offset = e.Vector.GetMidPoint
                c += 1
                gg.Add(New GripPoint(offset, c.ToString, e))

                offset = e.Vector.Point1
                c += 1
                gg.Add(New GripPoint(offset, c.ToString, e))
            Next

            Return gg
        End Get
    End Property

    Public Overrides Sub Render(ByVal renderer As ViewRenderer)
        ' Alpha 50 makes the light-blue fill translucent, so the drawing beneath stays visible.
        renderer.SetFillColor(Color.FromArgb(50, Color.LightBlue))
        renderer.FillPolygon(_selectedSnowMeltArea.Polygon)

        renderer.SetLogicalDrawMode(RendererLogicalDrawMode.Xor)
        renderer.SetFillColor(Color.FromArgb(255, 225, 225, 225))
        renderer.SetLogicalDrawMode(RendererLogicalDrawMode.Copy)


        renderer.SetPen(Color.Blue, 4)

        renderer.DrawPolygon(_selectedSnowMeltArea.Polygon.Points.ToPointF)

        MyBase.Render(renderer)

        MyBase.Render(renderer)
    End Sub

    Public Overrides Sub Render3D()

    End Sub

    Private Function IsMovableEdge(ByVal edge As EdgeBase) As Boolean

        ' An exposed edge can move. A shared edge can move only when the areas on both sides are
        ' selected and move together.
        If edge.IsExposed Then
            Return True
        Else
            If App.AW.CurrentDocument.SelectedObjects.Contains(edge.LeftArea) And App.AW.CurrentDocument.SelectedObjects.Contains(edge.RightArea) Then
                Return True
            End If
        End If

        Return False

    End Function


    Public Overrides Sub Apply()
        If _selectedSnowMeltArea.BoundingEdges.Count = 0 Then
            Return
        End If

        Dim edge As EdgeBase = _selectedSnowMeltArea.BoundingEdges(0)

        ' A move of less than 0.5 drawing units at the first edge's Point1 counts as no move. For
        ' example, an offset of (0.3, 0.3) is about 0.42, so the method returns without a
        ' transaction.
        If edge.Vector.Point1.DistancePointToPoint(_boundryVectors(0).Point1) < 0.5 Then
            Return
        End If
        App.AW.BeginTransaction("Move Area")

        Dim mVector As New Vector(edge.Vector.Point1.Clone, _boundryVectors(0).Point1.Clone)

        Dim x As Integer = 0

        For Each edge In _selectedSnowMeltArea.BoundingEdges
            If IsMovableEdge(edge) Then
                edge.OpenForWrite()
                ' Matching by index relies on BoundingEdges keeping the order the constructor
                ' copied.
                edge.Vector = _boundryVectors(x)
            Else
                ' A shared edge stays in place for the unselected neighbour, and a new edge is
                ' added at the area's new position.
                Dim ee As New EdgeBase(_boundryVectors(x))
                App.AW.CurrentDocument.CurrentFloorplan.Entities.Add(ee)
            End If
            x += 1
        Next

        _selectedSnowMeltArea.OpenForWrite()

        ' The floorplan is updated only when exactly one snow-melt area is selected.
        If App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(SnowMeltArea)).Count = 1 Then
            App.AW.CurrentDocument.CurrentFloorplan.Update()
        End If

        App.AW.CommitTransaction()


    End Sub

    Public Overrides Sub Delete()
        If TypeOf App.AW.CurrentView Is SnowMeltStep Then
            For Each edge As EdgeBase In _selectedSnowMeltArea.BoundingEdges
                ' Only edges that still have some exposed length are deleted. Edges fully shared
                ' with neighbours stay.
                If edge.ExposedVector IsNot Nothing Then
                    If edge.ExposedVector.Length > 0 Then
                        edge.Delete()
                    End If
                End If
            Next
            App.AW.CurrentDocument.CurrentFloorplan.Update()
        End If
    End Sub

    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Dim doc As New DragObjectsCollection
        ' The drag preview draws the working copy, the outline as Translate last set it.
        doc.AddVectors(_boundryVectors)
        Return doc
    End Function


    Public Overrides Function GetGripPointSnap(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG) As SnapResult
        Return Nothing
    End Function

    Public Overrides Function GetTranslateSnap(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal dragPoint As PointG) As SnapResult
        Dim poly As Polygon = Nothing

        ' The snapshot is cloned before translating, so snapping never changes the stored state.
        Dim cop As VectorCollection = _currentState.Clone

        cop.Translate(deltaX, deltaY)
        ' Only the first closed polygon found in the moved outline is snapped. If none is found,
        ' the result is Nothing.
        Dim polygons As PolygonCollection = cop.MinimalPolygons3

        If polygons.Count > 0 Then
            poly = polygons(0)
        End If

        If poly IsNot Nothing Then
            Return SnapCalculator.SnapPolygon2(_snapData, poly, dragPoint.Clone)
        Else
            Return Nothing
        End If

    End Function

    Public Overrides Sub MoveGripPoint(ByVal gripPoint As GripPoint, ByVal startPoint As PointG, ByVal newPoint As PointG, ByVal snapResult As SnapResult)

    End Sub

    Public Overrides Sub Rotate(ByVal basePoint As PointG, ByVal angleDegrees As Double)

    End Sub

    Public Overrides Sub Translate(ByVal deltaX As Double, ByVal deltaY As Double, ByVal deltaZ As Double, ByVal snapResult As SnapResult)
        ' Starting again from the snapshot makes the deltas total offsets from the drag start.
        ' Calls with (2,0) and then (5,0) leave the area 5 units right, not 7.
        _boundryVectors = _currentState.Clone()
        _boundryVectors.Translate(deltaX, deltaY)
    End Sub

    Public Overrides ReadOnly Property IsEditValid As Boolean
        Get
            ' Any crossing between a moved edge and an edge collected for snapping makes the edit
            ' invalid.
            For Each v As Vector In _boundryVectors
                If _snapData.SnapVectors.IntersectExplicit(v).Count > 0 Then
                    Return False
                End If
            Next
            Return True
        End Get
    End Property


    Private Sub RenameAreaEditAction(sender As Object, e As EventArgs)

        App.ApplicationWorkspace.BeginTransaction("Rename Area")
        ' Any failure, including a sender that is not a text box item, cancels the rename
        ' transaction.
        Try
            Dim textEditBox As DevComponents.DotNetBar.TextBoxItem = CType(sender, DevComponents.DotNetBar.TextBoxItem)
            _selectedSnowMeltArea.OpenForWrite()

            _selectedSnowMeltArea.Name = textEditBox.TextBox.Text
            App.ApplicationWorkspace.CommitTransaction()
        Catch
            App.ApplicationWorkspace.CancelTransaction()
        End Try

    End Sub

    Private Sub SetHeated()
        App.AW.BeginTransaction("Edit Snowmelt Heated Setting")
        ' OpenForWrite comes before the change so the transaction records it.
        _selectedSnowMeltArea.OpenForWrite()
        _selectedSnowMeltArea.IsHeated = True
        App.AW.CommitTransaction()
    End Sub

    Private Sub SetNotHeated()
        App.AW.BeginTransaction("Edit Snowmelt Heated Setting")
        _selectedSnowMeltArea.OpenForWrite()
        _selectedSnowMeltArea.IsHeated = False
        App.AW.CommitTransaction()
    End Sub

    Protected Overrides Function CreatePopup() As MenuItemCollection

        Dim menuItems As MenuItemCollection = MyBase.CreatePopup()

        menuItems.Add(New RoomNameMenuItem(_selectedSnowMeltArea))

        If SelectedSnowMelt.Label.Visible Then

            menuItems.Add(New EntityHideLabelCommand)

        Else
            menuItems.Add(New EntityShowLabelCommand)
        End If
        menuItems.AddSeparator()

        ' An unheated area offers only "Set As Heated". The other items below appear only for
        ' heated areas.
        If _selectedSnowMeltArea.IsHeated = False Then
            menuItems.Add(New ButtonCommand("Set As Heated", Nothing, AddressOf SetHeated))
        Else
            ' An area with a circuit entry can't be set back to unheated from this menu.
            If SelectedSnowMelt.CircuitEntry Is Nothing Then
                menuItems.Add(New ButtonCommand("Set As Not Heated", Nothing, AddressOf SetNotHeated))
            End If


            If App.AW.CurrentDocument.RadiantQuickDesign And SelectedSnowMelt.IsRadiantHeating Then
                menuItems.Add(New NumCircuitsMenu(SelectedSnowMelt))
                menuItems.Add(New RoomManifoldMenu(SelectedSnowMelt))
            End If


            ' Circuit items appear only in the circuit view. An existing entry brings its own
            ' editor's items, and otherwise circuits can be cleared when quick design is off.
            If TypeOf App.AW.CurrentView Is CircuitStep Then
                If Not SelectedSnowMelt.CircuitEntry Is Nothing Then
                    Dim ree As New RoomEntryEditor(SelectedSnowMelt.CircuitEntry)
                    menuItems.AddRange(ree.PopupMenuItems)
                Else
                    If Not App.AW.CurrentDocument.RadiantQuickDesign Then
                        menuItems.Add(New ClearRoomCircuitsCommand("Clear Circuits"))
                    End If

                End If

                If Not App.AW.CurrentDocument.RadiantQuickDesign Then
                    menuItems.AddIfExecutable(New EditCircuitAreaCommand(App.AW.CurrentDrawingViewport.LastMouseDownPoint))
                End If
            End If


            If SelectedSnowMelt.IsRadiantHeating Then

                If SelectedSnowMelt.Document.RadiantQuickDesign Then

                    menuItems.Add(New RoomSpacingMenu(SelectedSnowMelt))

                    menuItems.Add(New ShowRoomRadiantPropertiesCommand("Circuit/Panel Properties...", SelectedSnowMelt))


                End If
            End If

        End If

        Return menuItems
    End Function


    Protected Overrides Function CreatePropertiesMenuItem() As MenuItemBase

        ' Unheated areas get no properties item.
        If Not _selectedSnowMeltArea.IsHeated Then
            Return Nothing
        Else
            Return MyBase.CreatePropertiesMenuItem()
        End If

    End Function

    Public Overrides ReadOnly Property ToolTipData As Belderio.UI.ToolTipData
        Get
            Dim td As New Belderio.UI.ToolTipData

            ' An unheated area gets an empty tooltip.
            If _selectedSnowMeltArea.IsHeated Then

                With td

                    .Title = _selectedSnowMeltArea.AreaName

                    .PropertyList.Add("Area", LoopCADAddOnBase.UnitTemplates.AreaTemplate.ValueUnitsText(_selectedSnowMeltArea.Area))
                    ' Loads are left out for drawing-only designs.
                    If _selectedSnowMeltArea.Document.DesignSettings.DrawingOnly = False Then
                        .PropertyList.Add("Total Load", LoopCADAddOnBase.UnitTemplates.HeatlossTemplate.ValueUnitsText(_selectedSnowMeltArea.TotalLoad))
                        .PropertyList.Add("Unit Load", LoopCADAddOnBase.UnitTemplates.UnitHeatLossTemplate.ValueUnitsText(_selectedSnowMeltArea.UnitLoad))
                    End If
                    .PropertyList.Add("Construction", _selectedSnowMeltArea.RadiantPanel.RadiantPanel.PanelStructure.Name)

                    ' The document's snow-melt method adds its own summary rows, each shown as
                    ' value then suffix.
                    Dim ic As ISnowMeltMethod = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(_selectedSnowMeltArea.Document)
                    Dim reportItems = ic.ReportSummary(_selectedSnowMeltArea)

                    For Each reportItem As Belderio.Units.ReportItem In reportItems
                        .PropertyList.Add(reportItem.Name, reportItem.Value & " " & reportItem.Suffix)
                    Next
                End With
            End If

            Return td
        End Get
    End Property

End Class
