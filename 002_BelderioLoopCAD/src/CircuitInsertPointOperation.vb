' Picks a point on a circuit and inserts it as a new polyline vertex of the first circuit under
' it, snapping only to circuit segments. Finish makes the edit inside a transaction and
' regenerates the circuit once it is committed.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application

Public Class CircuitInsertPointOperation
    Inherits PickSinglePointOperation

    Sub New()

    End Sub


    Protected Overrides Sub Finish()
        For Each cir As Circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits
            ' Only the first circuit under the point gets the vertex; a click off every circuit
            ' changes nothing and opens no transaction.
            If cir.Polyline.IsXYOnPolyLine(SelectedPoint.X, SelectedPoint.Y) Then
                App.AW.BeginTransaction("Insert Circuit Point")
                cir.OpenForWrite()
                SelectedPoint.Tag2 = "M"
                cir.Polyline.SafeInsertPoint(SelectedPoint)
                App.AW.CommitTransaction()
                cir.Regen()
                Exit For
            End If
        Next
    End Sub

    Public Overrides ReadOnly Property OperationText() As String
        Get
            Return "Insert Circuit Point"
        End Get
    End Property

    Public Overrides Sub Paint(Render As CAD.ViewRenderer)

    End Sub

    Public Overrides Sub Paint3D()

    End Sub

    Protected Overrides Sub SetupSnap()

        For Each cir As Circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits
            m_SnapData.SnapVectors.Add(cir.Polyline.SequentialVectorization)
        Next
        ' Grid snapping is suppressed so that the picked point stays on a circuit segment instead
        ' of moving to a grid node.
        m_SnapData.ForceSnapToNearest = True
        m_SnapData.SuppressSnapToGrid = True

    End Sub

    Protected Overrides Function ValidatePoint(point As CAD.Geometry.PointG) As Boolean
        Return True
    End Function
End Class
