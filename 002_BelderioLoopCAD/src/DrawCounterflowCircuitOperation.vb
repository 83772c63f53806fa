' Draws a counterflow circuit group by reusing the circuit-group drawing steps, finished with
' Enter. It drops the close-circuit-pairs menu entry. It builds its polylines by splitting the
' drawn path into line groups, adjusting their first points at entries and snapping those points
' to the start.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Friend Class DrawCounterflowCircuitOperation
    Inherits DrawCircuitGroupOperation

    Public Sub New(ByVal circuitCount As Int32)
        MyBase.New(circuitCount)
    End Sub

    Public Overrides Sub Start()
        MyBase.Start()
        Me.RaiseEventInstruction("Press enter to finish the counterflow circuit.")
    End Sub

    Protected Overrides Function GetPopupItems() As MenuItemCollection
        Dim list As MenuItemCollection = MyBase.GetPopupItems()
        ' Only the first menu entry is checked, matched by its exact text.
        If list(0).Control.Text = "Close Circuit Pairs" Then
            list.RemoveAt(0)
        End If
        Return list
    End Function


    Protected Overrides Sub Finish()
        Me.AddLastPointDragFill()

        ' The last drag position is filled in first, so it is part of the path the circuits are
        ' finished from.
        FinishCircuits(True)
    End Sub

    Protected Overrides Function GeneratePolylines(ByVal sourcePolyline As Polyline) As PolylineCollection
        Dim result As New PolylineCollection
        ' Any exception is passed on to the caller.
        Try

            result = CreateLineGroups(sourcePolyline)
            AdjustFirstPointsAtEntries(sourcePolyline, result)
            SnapFirstPointsToStart(sourcePolyline, result)


        Catch ex As System.Exception
            Throw
        End Try
        Return result
    End Function
End Class
