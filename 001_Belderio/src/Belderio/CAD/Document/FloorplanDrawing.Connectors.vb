Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    Partial Public Class FloorplanDrawing

        ''' <summary>
        ''' Joins the pipes and ducts to the connectors they were drawn to: an end of a path lying
        ''' within the connector tolerance of a connector of its system (a manifold's, an air
        ''' handler's, a grill's) is moved onto that connector's point.
        ''' </summary>
        Public Sub RefreshConnectors()
            Dim connectors As New List(Of Connector)
            For Each e In Entities.OfType(Of CADEntity)()
                If TypeOf e Is PathEntityBase OrElse e.Connectors Is Nothing Then Continue For
                connectors.AddRange(e.Connectors)
            Next
            For Each path In Entities.OfType(Of PathEntityBase)()
                Dim pts = path.Path.ControlPoints
                If pts.Count < 2 Then Continue For
                For Each index In {0, pts.Count - 1}
                    Dim p = pts(index)
                    Dim nearest As Connector = Nothing
                    For Each c In connectors
                        If Not IsOfSystem(path, c.Domain) OrElse Not c.ContainsPoint(p) Then Continue For
                        If nearest Is Nothing OrElse c.Point.DistancePointToPoint(p) < nearest.Point.DistancePointToPoint(p) Then nearest = c
                    Next
                    If nearest IsNot Nothing AndAlso nearest.Point.DistancePointToPoint(p) > PointG.Tolerance Then
                        pts(index) = New PointG(nearest.Point.X, nearest.Point.Y, p.Z)
                    End If
                Next
            Next
        End Sub

        ''' <summary>True when a connector of the system joins the path: a pipe of that system, or a duct.</summary>
        Private Shared Function IsOfSystem(ByVal path As PathEntityBase, ByVal domain As ConnectorSystemDomain) As Boolean
            If TypeOf path Is Pipe Then Return DirectCast(path, Pipe).Domain.IsSameSystem(domain)
            If TypeOf path Is AirDuct Then Return domain.IsSameSystem(ConnectorSystemDomain.Ducting)
            Return False
        End Function

    End Class

End Namespace
