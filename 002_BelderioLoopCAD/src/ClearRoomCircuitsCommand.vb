''' <summary>
''' Clears circuits from the selected layout areas in one transaction. For each area it empties a
''' radiant panel's tubing areas and segments, then either deletes an entry that has no circuits or
''' disconnects the leaders of one that does. It deletes floorplan circuits that lie inside the
''' area's outline grown by 1, or whose segments touch only this area. Circuits that span several
''' rooms and have heating length here are collected, and the user is asked about them when a main
''' form exists. In every branch each area's leaders are then deleted and its entries cleared, and
''' finally segments are invalidated and the view refreshed.
''' </summary>
Public Class ClearRoomCircuitsCommand
    Inherits CircuitEntryCommandBase

    ''' <summary>
    ''' Caption returned by Text; it is "Clear Room" unless the string constructor supplies another.
    ''' </summary>
    Private _buttonText As String

    Public Sub New()
        MyBase.New()
        _buttonText = "Clear Room"
    End Sub

    Public Sub New(ByVal buttonText As String)
        MyBase.New()
        _buttonText = "Clear Room"
        ' The caller's text replaces the default that was just assigned.
        _buttonText = buttonText
    End Sub

    Public Sub New(ByVal circuitEntry As CAD.Document.CircuitEntry)
        MyBase.New(circuitEntry)
        _buttonText = "Clear Room"
    End Sub

    Public Overrides Sub Execute()
        Dim ents As CAD.Document.EntityCollection = GetSelectedAreas()

        ' Circuits that span multiple rooms
        Dim multiRoomCircuits = New CAD.Document.CircuitsCollection

        ' An empty selection opens no transaction and only shows a warning.
        If ents.Count > 0 Then
            CAD.Application.App.AW.BeginTransaction("Clear Circuits")
            For Each entity As CAD.Document.ICircuitLayoutArea In ents
                'When clearing a room, also disconnect any leaders that end in the room.
                If TypeOf entity Is CAD.Document.IRadiantPanel Then
                    ' The TypeOf test above guarantees this assignment from ICircuitLayoutArea
                    ' succeeds.
                    Dim radiantPanel As CAD.Document.IRadiantPanel = entity
                    radiantPanel.TubingAreas.Clear()
                    radiantPanel.CircuitSegments.Clear()
                End If

                ' An entry with no circuits is deleted outright; an entry that still has circuits
                ' keeps it and only loses its leader connections at this stage.
                If entity.CircuitEntry IsNot Nothing AndAlso Not entity.CircuitEntry.HasCircuits Then
                    entity.CircuitEntry.Delete()
                ElseIf entity.CircuitEntry IsNot Nothing Then
                    entity.CircuitEntry.DisconnectLeaders()
                End If

                For Each circuit As CAD.Document.DrawingEntities.Circuit In CAD.Application.App.AW.CurrentDocument.CurrentFloorplan.Circuits
                    ' Inflating by 1 adds a small margin, so a circuit running right along the
                    ' area's boundary still counts as inside.
                    Dim polygon As CAD.Geometry.Polygon = entity.Polygon.InflatePolygon(1)

                    ' Check if polygon contains the circuit within it
                    If polygon.IsPolylineInside(circuit.Polyline, True) Then
                        circuit.Delete()
                    ElseIf circuit.Segments IsNot Nothing Then
                        ' A circuit whose segments lie in exactly one room is deleted only when
                        ' that room is this area. With segments in rooms A and B the count is 2,
                        ' so the circuit is not deleted here but collected below if it has heating
                        ' length in this area.
                        If circuit.Segments.GetUniqueRooms.Count = 1 Then
                            If circuit.Segments.GetUniqueRooms(0) Is entity Then
                                circuit.Delete()
                            End If
                        ElseIf circuit.Segments.GetHeatingLengthInRoom(entity) > 0 AndAlso Not multiRoomCircuits.Contains(circuit) Then
                            ' The Contains check keeps a circuit that touches two selected areas
                            ' from being added twice.
                            multiRoomCircuits.Add(circuit)
                        End If
                    End If
                Next

            Next
            ' Without a main form no prompt appears, so multi-room circuits stay in place and only
            ' leaders and entries are cleared.
            If multiRoomCircuits.Count > 0 AndAlso CAD.Application.App.AW.MainForm IsNot Nothing Then

                ' Yes deletes the collected multi-room circuits first; both answers then delete
                ' leaders and clear entries for every selected area.
                If MsgBox("The selected room contains circuits that span multiple rooms.  Do you want to clear these circuits?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete All Circuits?") = MsgBoxResult.Yes Then
                    For Each circuit As CAD.Document.DrawingEntities.Circuit In multiRoomCircuits
                        circuit.Delete()
                    Next
                    For Each entity As CAD.Document.ICircuitLayoutArea In ents
                        'When clearing a room, also delete any leaders that end in the room.
                        If entity.CircuitEntry IsNot Nothing Then
                            entity.CircuitEntry.DeleteLeaders()
                            ClearCircuitEnties(entity)
                        End If

                    Next
                Else
                    ' Clear leaders that terminate in room
                    For Each entity As CAD.Document.ICircuitLayoutArea In ents
                        If entity.CircuitEntry IsNot Nothing Then
                            entity.CircuitEntry.DeleteLeaders()
                            ClearCircuitEnties(entity)
                        End If
                    Next
                End If
            Else

                For Each entity As CAD.Document.ICircuitLayoutArea In ents

                    'When clearing a room, also delete any leaders that end in the room.
                    If entity.CircuitEntry IsNot Nothing Then
                        entity.CircuitEntry.DeleteLeaders()
                        ClearCircuitEnties(entity)
                    End If

                Next
            End If

            ' Called once, after all areas have been processed and all deletions made.
            CAD.Application.App.AW.CurrentDocument.RadiantHeatingSystem.InvalidateCircuitSegments()
            If CAD.Application.App.AW.CurrentView IsNot Nothing Then
                CAD.Application.App.AW.CurrentView.RefreshView()
            End If
            CAD.Application.App.AW.CommitTransaction()
        ElseIf (CAD.Application.App.AW.MainForm IsNot Nothing) Then
            Dim caption As String = "Unable To Clear Room!"
            Dim message As String = "You must select a room which contains circuits before attempting to clear the room."
            MsgBox(message, MsgBoxStyle.OkOnly, caption)
        End If
    End Sub

    ''' <summary>
    ''' Scans every CircuitEntry in the area's drawing rather than only the area's CircuitEntry
    ''' property, so each entry whose Room is this area has its leaders disconnected and its
    ''' circuits cleared.
    ''' </summary>
    Private Sub ClearCircuitEnties(ByVal icircuitLayoutArea As CAD.Document.ICircuitLayoutArea)
        For Each circuitEntry As CAD.Document.CircuitEntry In icircuitLayoutArea.Drawing.Entities.EntitiesByType(GetType(CAD.Document.CircuitEntry))
            If circuitEntry.Room Is icircuitLayoutArea Then
                circuitEntry.DisconnectLeaders()
                circuitEntry.ClearMyCircuits()
            End If
        Next
    End Sub

    Public Overrides ReadOnly Property LargeImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property SmallImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Text() As String
        Get
            Return _buttonText
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText() As String
        Get
            Return "Clear all circuits in the selected room/area"
        End Get
    End Property
End Class
