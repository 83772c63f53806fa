' Tidies every circuit polyline on the current floorplan in one transaction. Collinear points are
' merged, the remaining points are normalized with an accuracy of 4, and each circuit is then
' regenerated.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD

Public Class StraightenCircuitsCommand : Inherits CommandBase

    Public Overrides Sub Execute()
        Dim roundingAccuracy As Double = 4

        If Not App.AW.CurrentDocument Is Nothing AndAlso Not App.AW.CurrentDocument.CurrentFloorplan Is Nothing Then
            App.AW.BeginTransaction("Straighten Circuits")

            Try
                For Each circuit As circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits
                    circuit.OpenForWrite()

                    circuit.Polyline.MergeCollinearPoints()

                    For Each pointG As PointG In circuit.Polyline.Points
                        ' For a manifold-connected circuit with more than two points, the start
                        ' and end points are left untouched so they stay at the manifold.
                        ' Otherwise every point, the ends included, is normalized.
                        If circuit.IsManifoldConnected And circuit.Polyline.Points.Count > 2 Then
                            If Not pointG Is circuit.Polyline.StartPoint And Not pointG Is circuit.Polyline.EndPoint Then
                                pointG.Normalize(roundingAccuracy)
                            End If
                        Else
                            pointG.Normalize(roundingAccuracy)
                        End If
                    Next

                    circuit.Regen()
                Next
            Finally
                ' The transaction is committed in Finally, so circuits changed before an exception
                ' are still committed.
                App.AW.CommitTransaction()
            End Try
        End If
    End Sub

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Straighten Circuits"
        End Get
    End Property

End Class
