' Applies edits to a group of circuit vectors in one transaction, then regenerates and repairs
' each affected circuit's polyline before re-linking all floorplan circuits to entities.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Public Class CircuitVectorGroupEditor
    Inherits CompositeEntityEditor

    Public Sub New(ByVal entities As EntityCollection)

        MyBase.New(entities)

    End Sub

    Public Overrides Sub Apply()
        App.AW.BeginTransaction("Edit Circuits")

        MyBase.Apply()

        'get the selected circuits
        Dim lst As New CircuitsCollection
        ' Every entity must be a CircuitVector. Each circuit is kept once, even when several of
        ' its vectors were edited.
        For Each ent As CircuitVector In m_entities
            If Not lst.Contains(ent.Circuit) Then
                lst.Add(ent.Circuit)
            End If
        Next

        For Each circ As Circuit In lst
            Dim polyline = circ.Polyline.Clone

            circ.Regen()
            Try


                If circ.Polyline.SelfIntersects Then
                    circ.Polyline = circ.Polyline.EliminateNarrowCorners(0.1)
                End If

                If Not circ.Polyline.Validate Then
                    circ.Polyline.RemoveCollinearPoints()
                End If


            Catch
                ' A failed repair restores the polyline as it was before Regen.
                circ.Polyline = polyline
            End Try
        Next

        'reset circuits on tube entities
        Dim cCol = App.AW.CurrentDocument.CurrentFloorplan.Circuits
        EditorFunctions.ResetCircuitsOnEntities(cCol)

        App.AW.CommitTransaction()
    End Sub

End Class
