' Backs the CSA internal-loads settings tab, which edits the number of occupants, the load
' attribution mode (by area or by room) and which cooled rooms count as occupied at peak cooling.
' ReadProperties clones the document's design settings and binds the controls to the clone. It
' also copies every floorplan's rooms into lightweight view objects that feed the room tree and
' the summary labels. Tree check events change only those view objects. ApplyProperties later
' writes any differences back to the document inside one transaction, so ReadProperties must run
' before the tree or ApplyProperties are used.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.HeatLoss.CSA2012
Imports DevComponents.AdvTree
Imports System.Text
Imports Room = Belderio.CAD.Document.DrawingEntities.Room

Public Class CSAInternalLoadsControl
    Implements ISettingsTab
    ''' <summary>
    ''' Working copy of the document's design settings that the controls bind to. Nothing after
    ''' Clear, which makes ApplyProperties do nothing.
    ''' </summary>
    Private _designDefaults As DesignDefaults
    ''' <summary>
    ''' Set by any tree check event and never cleared by unchecking again. ApplyProperties therefore
    ''' still compares each room before writing.
    ''' </summary>
    Private _IsRoomOccupiedChecked As Boolean
    Private _doc As CADDocument
    ''' <summary>
    ''' Snapshot of floorplans and rooms taken in ReadProperties. Tree checks edit this copy, not
    ''' the document.
    ''' </summary>
    Private _floorplans As FloorplanViewCollection
    Private Const _OCCUPANTS_TOOLTIP As String = "When the number of building occupants is unknown, set this value" & vbCrLf & "to a number equal to the number of bedrooms plus one."

    Private Const _ROOMS_OCCUPIED_HEADLINE_WHEN_ANY_ROOMS_OCCUPIED As String = "Internal gains will be distributed between the following selected rooms."
    Private Const _ROOMS_OCCUPIED_HEADLINE_WHEN_NONE_OCCUPIED As String = "No peak rooms selected.  Internal gains will be distributed evenly to all rooms."

    ''' <summary>
    ''' Bindings are set on the clone before the views are built. The change flag is reset last
    ''' because it could otherwise carry over from an earlier session of the tab.
    ''' </summary>
    Public Sub ReadProperties() Implements CAD.Application.ISettingsTab.ReadProperties
        _doc = App.AW.CurrentDocument
        _designDefaults = _doc.DesignSettings.Clone
        SetPropertiesBinding(_designDefaults.CSASettings)

        'Initialize data
        _floorplans = New FloorplanViewCollection(_doc.Floorplans)

        'Update interface
        UpdateFloorplanView(_floorplans)

        'Update peak load rooms tree
        UpdateTreeRooms(_doc.AllRooms, _floorplans)

        _IsRoomOccupiedChecked = False

        ToolTipCSABuildingLoads.SetToolTip(PictureBoxBuildingOccupants, _OCCUPANTS_TOOLTIP)
    End Sub

    ''' <summary>
    ''' Refreshes the headline and the per-floor summary from the view snapshot. It runs on load and
    ''' after every tree check.
    ''' </summary>
    Private Sub UpdateFloorplanView(floorplans As FloorplanViewCollection)
        If AreAnyRoomsOccupied(floorplans) Then
            LabelRoomsOccupiedHeadline.Text = _ROOMS_OCCUPIED_HEADLINE_WHEN_ANY_ROOMS_OCCUPIED
        Else
            LabelRoomsOccupiedHeadline.Text = _ROOMS_OCCUPIED_HEADLINE_WHEN_NONE_OCCUPIED
        End If
        LabelRoomsOccupiedSummary.Text = CreateOccupancySummaryText(floorplans)
    End Sub

    ''' <summary>
    ''' The emptiness test uses the document's room list, but the tree itself is built from the
    ''' floorplan snapshot.
    ''' </summary>
    Private Sub UpdateTreeRooms(collection As CAD.Document.Building.RoomCollection, floorplans As FloorplanViewCollection)
        If collection.Count > 0 Then
            UpdateTreeNodesOccupiedOrCooled(floorplans)
        Else
            SetTreeToNoRooms()
        End If
    End Sub

    ''' <summary>
    ''' Writes back only what changed. Design settings are compared through their SaveState against
    ''' the working copy. Rooms are visited only if the tree was touched.
    ''' </summary>
    Public Sub ApplyProperties() Implements CAD.Application.ISettingsTab.ApplyProperties
        If _designDefaults IsNot Nothing Then
            'Detect user changes
            Dim designSettingUpdate As Boolean = Not App.AW.CurrentDocument.DesignSettings.SaveState.IsEqualTo(_designDefaults.SaveState)
            Dim roomOccupiedSettingUpdate As Boolean = _IsRoomOccupiedChecked

            ' Both kinds of update share one transaction, so they commit together.
            If roomOccupiedSettingUpdate Or designSettingUpdate Then
                App.AW.BeginTransaction("Update CSA Internal Loads")

                'Update general design settings
                If designSettingUpdate Then
                    ' The settings must be opened for write before they are assigned. Only the
                    ' occupant count and the attribution mode are copied back from the clone.
                    App.AW.CurrentDocument.DesignSettings.OpenForWrite()
                    App.AW.CurrentDocument.DesignSettings.CSASettings.NumOccupants = _designDefaults.CSASettings.NumOccupants
                    App.AW.CurrentDocument.DesignSettings.CSASettings.InternalLoadAttributionMode = _designDefaults.CSASettings.InternalLoadAttributionMode
                End If

                'Update per-room properties
                If roomOccupiedSettingUpdate Then
                    ' Each document room is matched to its snapshot view by ID through a search
                    ' across all floorplans.
                    For Each room As Room In (App.AW.CurrentDocument.AllRooms)
                        Dim roomView As RoomView = _floorplans.GetRoomView(room.ID)

                        ' Only rooms whose flag differs are opened for write. Rooms the user
                        ' toggled twice are left untouched.
                        If roomView.IsOccupiedAtPeakCooling <> room.IsOccupiedAtPeakCooling Then
                            room.OpenForWrite()
                            room.IsOccupiedAtPeakCooling = roomView.IsOccupiedAtPeakCooling
                        End If
                    Next
                End If

                App.AW.CommitTransaction()
            End If
        End If
    End Sub

    Private ReadOnly Property Description As String Implements CAD.Application.ISettingsTab.Description
        Get
            Return "CSA Internal Loads"
        End Get
    End Property

    Private ReadOnly Property ID As String Implements CAD.Application.ISettingsTab.ID
        Get
            Return "CSA2012INTERNALLOADS"
        End Get
    End Property

    ''' <summary>
    ''' The tab appears only when the document uses the CSA 2012 heat-loss method and cooling load
    ''' is included. It stays hidden when no document is open.
    ''' </summary>
    Private ReadOnly Property TabEnabled As Boolean Implements CAD.Application.ISettingsTab.TabEnabled
        Get
            'Only shows for CSA 2012 projects
            If App.AW.CurrentDocument IsNot Nothing AndAlso App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID Then
                If App.AW.CurrentDocument.DesignSettings.IncludeCoolingLoad Then Return True
            End If
            Return False
        End Get
    End Property

    Private ReadOnly Property TabName As String Implements CAD.Application.ISettingsTab.TabName
        Get
            Return "Internal Loads"
        End Get
    End Property

    ''' <summary>
    ''' Runs the control's validation. Validation commits pending edits in bound inputs, such as the
    ''' occupant count, to the working copy.
    ''' </summary>
    Public Function ValidateTab() As Boolean Implements CAD.Application.ISettingsTab.ValidateTab
        Return Me.Validate
    End Function

    ''' <summary>
    ''' Binds the occupant input directly to the settings. The radio buttons bind through an adapter
    ''' that maps the two Checked states onto one mode value.
    ''' </summary>
    Private Sub SetPropertiesBinding(csasettings As CSASettings)
        'Number of Occupants
        InputBoxBuildingOccupants.DataBindings.Clear()
        InputBoxBuildingOccupants.DataBindings.Add("Value", csasettings, "NumOccupants")

        'Peak heat attribution mode - Area or Room
        'Use special RadioButtonsBindings to avoid change events when using .Text property.
        Dim bindingSource As New RadioButtonsBindings(csasettings)

        ' Existing bindings are cleared first because adding a second binding for the same control
        ' property throws. ReadProperties can run more than once.
        rdbByArea.DataBindings.Clear()
        rdbByArea.DataBindings.Add("Checked", bindingSource, "ByArea")

        rdbByRoom.DataBindings.Clear()
        rdbByRoom.DataBindings.Add("Checked", bindingSource, "ByRoom")
    End Sub

    ''' <summary>
    ''' Rebuilds the tree with one non-checkable node per floorplan that has rooms. Each node's
    ''' children are checkable nodes for its cooled rooms, tagged with their Guid IDs.
    ''' </summary>
    Private Sub UpdateTreeNodesOccupiedOrCooled(floorplans As FloorplanViewCollection)
        AdvTreeRooms.Nodes.Clear()
        AdvTreeRooms.Enabled = True

        'Populate tree
        With AdvTreeRooms
            For Each floorplanView As FloorplanView In floorplans
                'Skip floorplans with no rooms
                If floorplanView.Rooms.Count < 1 Then Continue For

                'Create floorplan node
                Dim floorplanNode As New Node

                With floorplanNode
                    .Name = floorplanView.ID.ToString
                    .Text = floorplanView.Name
                    .Tag = floorplanView.ID
                    .CheckBoxVisible = False
                    .Selectable = False
                End With

                'Add cooled rooms in this floorplan as child nodes
                For Each roomView As RoomView In floorplanView.Rooms
                    ' Rooms that are not cooled get no node. Their occupied flag can't be changed
                    ' here but still counts in the summary.
                    If roomView.IsCooled = True Then
                        Dim roomNode As New Node

                        With roomNode
                            .Name = roomView.ID.ToString
                            .Text = roomView.Name
                            .Tag = roomView.ID
                            .CheckBoxVisible = True
                            ' The initial check state comes from the snapshot. The node is not yet
                            ' in the tree when this is set.
                            .Checked = roomView.IsOccupiedAtPeakCooling
                            .Selectable = True
                        End With

                        floorplanNode.Nodes.Add(roomNode)
                    End If
                Next

                'Add floorplan node to tree
                .Nodes.Add(floorplanNode)

                'Expand floor level
                floorplanNode.Expanded = True
            Next
        End With
    End Sub

    Private Sub SetTreeToNoRooms()
        With AdvTreeRooms
            .Nodes.Clear()
            .Nodes.Add(New Node("No rooms in project"))
            .Enabled = False
        End With
    End Sub

    ''' <summary>
    ''' Only room nodes show checkboxes, so the cell's parent node Tag is expected to hold a room
    ''' Guid.
    ''' </summary>
    Private Sub AdvTreeRooms_AfterCheck(sender As Object, e As DevComponents.AdvTree.AdvTreeCellEventArgs) Handles AdvTreeRooms.AfterCheck
        'Record user change
        _IsRoomOccupiedChecked = True

        'Update room status (checked/unchecked)
        Dim roomView As RoomView = _floorplans.GetRoomView(CType(e.Cell.Parent.Tag, Guid))
        ' Inverts the stored flag instead of reading the check state. This relies on exactly one
        ' AfterCheck event per user toggle.
        roomView.IsOccupiedAtPeakCooling = Not roomView.IsOccupiedAtPeakCooling

        'Update floors
        UpdateFloorplanView(_floorplans)
    End Sub

    ''' <summary>
    ''' Builds one line per floorplan, including floorplans without rooms. For example, with Kitchen
    ''' and Den occupied but Bath not, the line reads "Main: Kitchen, Den". A floor with none
    ''' occupied reads "Main: ---".
    ''' </summary>
    Private Function CreateOccupancySummaryText(floorplans As FloorplanViewCollection) As String
        'build string
        Dim roomList As New StringBuilder
        Dim roomNames As String = String.Empty
        For Each floor As FloorplanView In floorplans
            'if no room is occupied, we print a dash.
            roomNames = "---"
            If AreAnyRoomsOccupied(floor) Then
                'At least one room is occupied; list them
                For Each room As RoomView In floor.Rooms
                    ' Once any room exists on an occupied floor, the dash placeholder is dropped
                    ' so the occupied names start from an empty list.
                    If roomNames = "---" Then roomNames = ""
                    If room.IsOccupiedAtPeakCooling = True Then
                        If roomNames.Length > 0 Then roomNames += ", "
                        roomNames += room.Name
                    End If
                Next
            End If

            roomList.AppendLine(floor.Name & ": " & roomNames)
            roomNames = String.Empty
        Next

        Return roomList.ToString
    End Function

    ''' <summary>
    ''' Stops at the first floorplan that has an occupied room.
    ''' </summary>
    Private Function AreAnyRoomsOccupied(floorplans As FloorplanViewCollection) As Boolean
        Dim success As Boolean = False

        For Each floorplan In floorplans
            If AreAnyRoomsOccupied(floorplan) = True Then
                success = True
                Exit For
            End If
        Next

        Return success
    End Function

    ''' <summary>
    ''' Scans every room without stopping early. The result is true if any room is flagged, whether
    ''' cooled or not.
    ''' </summary>
    Private Function AreAnyRoomsOccupied(floorplan As FloorplanView) As Boolean
        Dim success As Boolean = False

        For Each room As RoomView In floorplan.Rooms
            If room.IsOccupiedAtPeakCooling Then success = True
        Next

        Return success
    End Function

    ''' <summary>
    ''' Drops the working copy so a later ApplyProperties writes nothing.
    ''' </summary>
    Public Sub Clear() Implements CAD.Application.ISettingsTab.Clear
        _designDefaults = Nothing
    End Sub

#Region "Data structures to hold the floorplans, rooms and index entries."

    ''' <summary>
    ''' Copies each document floorplan into a view in document order.
    ''' </summary>
    Private Class FloorplanViewCollection
        Inherits ObjectModel.Collection(Of FloorplanView)

        Public Sub New(documentFloorplans As DocumentFloorplanCollection)
            For Each floorPlanDrawing As FloorplanDrawing In documentFloorplans
                Add(New FloorplanView(floorPlanDrawing))
            Next
        End Sub

        ''' <summary>
        ''' Linear search across all floorplans. It returns the first room view with a matching ID,
        ''' or Nothing when no floorplan holds that ID.
        ''' </summary>
        Public Function GetRoomView(ID As Guid) As RoomView
            For Each floorplanView As FloorplanView In Me
                Dim roomView As RoomView = floorplanView.Rooms.GetByID(ID)
                If roomView IsNot Nothing Then Return roomView
            Next

            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Detached copy of a floorplan's ID, name and rooms. Later edits affect only the view.
    ''' </summary>
    Private Class FloorplanView
        Public Property ID As Guid
        Public Property Name As String
        Public Property Rooms As New RoomViewCollection

        Public Sub New(floorplanDrawing As FloorplanDrawing)
            ID = floorplanDrawing.ID
            Name = floorplanDrawing.Name

            For Each room As Room In floorplanDrawing.Rooms
                Rooms.Add(New RoomView(room))
            Next
        End Sub
    End Class

    Private Class RoomViewCollection
        Inherits ObjectModel.Collection(Of RoomView)

        Public Function GetByID(ID As Guid) As RoomView
            For Each roomView As RoomView In Me
                If roomView.ID = ID Then Return roomView
            Next

            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Snapshot of the room fields this tab reads or edits. IsOccupiedAtPeakCooling changes here
    ''' until ApplyProperties copies it back.
    ''' </summary>
    Private Class RoomView
        Public Property ID As Guid
        Public Property Name As String
        Public Property IsOccupiedAtPeakCooling As Boolean
        Public Property IsCooled As Boolean

        Public Sub New(room As Room)
            ID = room.ID
            Name = room.Name
            IsOccupiedAtPeakCooling = room.IsOccupiedAtPeakCooling
            IsCooled = room.IsCooled
        End Sub
    End Class

    ''' <summary>
    ''' Adapter exposing the attribution mode as two Object flags for radio-button binding. The
    ''' ByAreaChanged and ByRoomChanged events follow the PropertyNameChanged pattern that binding
    ''' uses for change notification.
    ''' </summary>
    Private Class RadioButtonsBindings
        Private _ByArea As Boolean = False
        Private _ByRoom As Boolean = False

        Private _CSASettings As CSASettings

        Public Sub New(csasettings As CSASettings)
            _CSASettings = csasettings

            ' A mode other than ByArea or ByRoom leaves both flags false.
            _ByArea = _CSASettings.InternalLoadAttributionMode = InternalLoadAttributionMode.ByArea
            _ByRoom = _CSASettings.InternalLoadAttributionMode = InternalLoadAttributionMode.ByRoom
        End Sub

        Public Property ByArea As Object
            Get
                Return _ByArea
            End Get
            Set(value As Object)
                ' Setting a flag false clears only that flag. Only a true value clears the other
                ' flag and writes the mode, so the mode follows the last button checked.
                _ByArea = CBool(value)
                If CBool(value) Then
                    _ByRoom = False
                    _CSASettings.InternalLoadAttributionMode = InternalLoadAttributionMode.ByArea
                End If
                RaiseEvent ByAreaChanged(Me, New EventArgs)
            End Set
        End Property

        Public Event ByAreaChanged As EventHandler

        Public Property ByRoom As Object
            Get
                Return _ByRoom
            End Get
            Set(value As Object)
                _ByRoom = CBool(value)
                If CBool(value) Then
                    _ByArea = False
                    _CSASettings.InternalLoadAttributionMode = InternalLoadAttributionMode.ByRoom
                End If
                RaiseEvent ByRoomChanged(Me, New EventArgs)
            End Set
        End Property

        Public Event ByRoomChanged As EventHandler
    End Class

#End Region

End Class
