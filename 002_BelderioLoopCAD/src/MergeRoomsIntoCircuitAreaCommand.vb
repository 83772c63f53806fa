' Merges the selected circuit areas and radiant areas into one polygon and stores it as a single
' circuit area. CanExecute enables the command only when the selection is made up entirely of
' those two kinds. Execute collects their polygons and asks Clipper for one merged polygon. If
' that succeeds, it writes the polygon into a circuit area inside a transaction and selects that
' area.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry

Public Class MergeRoomsIntoCircuitAreaCommand
    Inherits CommandBase

    Public Overrides Function CanExecute() As Boolean
        If Not App.AW.CurrentDocument Is Nothing Then
            If Not App.AW.CurrentDocument.RadiantQuickDesign Then
                Dim circuitAreas As CAD.Document.EntityCollection = App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CircuitArea))
                Dim radiantAreas As CAD.Document.EntityCollection = App.AW.CurrentDocument.SelectedObjects.FilterByInterface(GetType(IRadiantArea))
                ' Both tests must hold: the selection must be non-empty and hold nothing but
                ' circuit areas and radiant areas. One entity of any other kind disables the
                ' command, and quick-design documents are always excluded.
                If circuitAreas.Count + radiantAreas.Count > 0 And circuitAreas.Count + radiantAreas.Count = App.AW.CurrentDocument.SelectedObjects.Count Then

                    Return True
                Else
                    Return False

                End If
            Else
                Return False
            End If
        Else
            Return False

        End If
    End Function

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Merge Into Single Circuit Area"
        End Get
    End Property

    Public Overrides Sub Execute()
        Dim polygons As PolygonCollection = New PolygonCollection
        Dim circuitAreas As CAD.Document.EntityCollection = App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(CircuitArea))
        Dim radiantAreas As CAD.Document.EntityCollection = App.AW.CurrentDocument.SelectedObjects.FilterByInterface(GetType(IRadiantArea))
        For Each circuitArea As CircuitArea In circuitAreas
            polygons.Add(circuitArea.Polygon)
        Next
        For Each radiantArea As IRadiantArea In radiantAreas
            polygons.Add(radiantArea.Polygon)
        Next

        ' Returns Nothing when the polygons cannot be combined into one. In that case no
        ' transaction is opened, nothing is changed and a message is shown.
        Dim poly As Polygon = Clipper.TryMergePolygonsToSingle(polygons, 6)
        If Not poly Is Nothing Then
            App.AW.BeginTransaction("Merge Circuit Areas")

            Dim keepArea As Boolean = True
            Dim selectedArea As CircuitArea = Nothing
            If circuitAreas.Count > 0 Then
                ' The first circuit area keeps its identity and takes the merged polygon, and the
                ' rest are deleted. With areas A, B and C selected, A holds the merged shape while
                ' B and C are removed. Radiant areas are left in place.
                For Each pListArea As CircuitArea In circuitAreas
                    If keepArea Then
                        pListArea.OpenForWrite()
                        pListArea.Polygon = poly
                        selectedArea = pListArea
                    Else
                        pListArea.Delete()
                    End If
                    keepArea = False
                Next
            Else
                ' With only radiant areas selected, a new circuit area is created and added to the
                ' current drawing.
                Dim noLike As New CircuitArea
                noLike.Polygon = poly
                selectedArea = noLike
                App.AW.CurrentDocument.CurrentDrawing.Entities.Add(noLike)
            End If
            If selectedArea IsNot Nothing Then
                ' The selection is replaced by the one area that now holds the merged polygon.
                App.AW.CurrentDocument.SelectedObjects.Clear()
                App.AW.CurrentDocument.SelectedObjects.Add(selectedArea)
            End If

            App.AW.CommitTransaction()
        Else
            MsgBox("The selected areas could not be merged into a single area.", , "Merge Areas")
        End If

    End Sub
End Class
