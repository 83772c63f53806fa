' Recomputes the path network for one connector domain and copies each pipe's required flow into
' its FlowRate. Connectors on every floorplan are refreshed first, so the network is built from
' current connections. The private constructor leaves only the shared method usable.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Namespace Plumbing
Public Class PipeValidation

    Private Sub New()
    End Sub

    Public Shared Sub ValidatePipe(ByVal doc As CAD.Document.CADDocument, ByVal domain As ConnectorSystemDomain)
        For Each Dw As CAD.Document.FloorplanDrawing In doc.Floorplans
            Dw.RefreshConnectors()
        Next

        ' Undo tracking is turned off only when the application's current document has no open
        ' transaction, yet it is re-enabled on doc unconditionally at the end.
        If CAD.Application.App.AW.CurrentDocument.IsTransactionOpen = False Then doc.UndoManager.DisableUndoTracking = True
        Dim net As PathNetwork = PathNetwork.CreateMainNetwork(doc, domain)
        net.UpdateAll()
        For Each PathTreeElement As PathEntityBase In net.PathTree.AllPaths
            If TypeOf PathTreeElement Is Pipe Then
                Dim pipeEntity As Pipe = CType(PathTreeElement, Pipe)
                ' Pipes with no path requirements keep their existing flow rate.
                If PathTreeElement.PathRequirements IsNot Nothing Then
                    pipeEntity.FlowRate = pipeEntity.PathRequirements.RequiredFlow
                End If
            End If
        Next
        doc.UndoManager.DisableUndoTracking = False

    End Sub

End Class

End Namespace
