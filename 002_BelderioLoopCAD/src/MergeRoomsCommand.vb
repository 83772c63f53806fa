Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry

''' <summary>
''' Merges the selected rooms of the floor plan into one room: the first selected room takes the
''' outline of them all (gaps up to a wall's thickness closed), the others are deleted, in one undo
''' step.
''' </summary>
Public Class MergeRoomsCommand
    Inherits CommandBase

    ''' <summary>The widest gap (a wall between the rooms, in inches) the merge closes.</summary>
    Public Const MaxGapWidth As Double = 6

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Merge Rooms"
        End Get
    End Property

    ''' <summary>Two or more rooms are selected, and nothing else.</summary>
    Public Overrides Function CanExecute() As Boolean
        If App.AW.CurrentDocument Is Nothing Then Return False
        Dim selected = App.AW.CurrentDocument.SelectedObjects
        Dim rooms = selected.FilterByType(GetType(Room))
        Return rooms.Count > 1 AndAlso rooms.Count = selected.Count
    End Function

    Public Overrides Sub Execute()
        If Not CanExecute() Then Exit Sub
        Dim rooms = App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Room)).Cast(Of Room)().ToList()
        Dim polygons As New PolygonCollection
        For Each r In rooms
            polygons.Add(r.Polygon)
        Next
        ' Nothing when the rooms do not touch (or are further apart than a wall): nothing changes.
        Dim merged As Polygon = Clipper.TryMergePolygonsToSingle(polygons, MaxGapWidth)
        If merged Is Nothing Then
            MsgBox("The selected rooms do not form one area, so they cannot be merged.", MsgBoxStyle.OkOnly, Text)
            Exit Sub
        End If
        App.AW.BeginTransaction(Text)
        rooms(0).OpenForWrite()
        rooms(0).Polygon = merged
        For Each r In rooms.Skip(1)
            r.Delete()
        Next
        App.AW.CommitTransaction()
        App.AW.CurrentDocument.SelectedObjects.Clear()
        App.AW.CurrentDocument.SelectedObjects.Add(rooms(0))
    End Sub

End Class
