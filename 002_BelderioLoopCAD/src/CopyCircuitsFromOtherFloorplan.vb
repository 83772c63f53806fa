' Copies every manifold and circuit from a floorplan named by the user into the current floorplan,
' in one transaction. Each copy gets a new ID and an empty name. Manifold copies lose their
' circuit lists and circuit copies lose their manifold link, so no copy points back to the source
' entities. The circuits are then reordered.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities

Public Class CopyCircuitsFromOtherFloorplan
    Inherits CommandBase

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Copy Circuits From Other Floorplan"
        End Get
    End Property

#Region "Copy/Paste Circuits"

    Public Overrides Sub Execute()
        Dim currentFP = App.AW.CurrentDocument.CurrentFloorplan

        Dim result As String = InputBox("Source FP NameOf:")

        ' If no floorplan matches the typed name, nothing changes and no transaction begins.
        Dim sourceFP = App.AW.CurrentDocument.Floorplans.FindByName(result)

        If sourceFP IsNot Nothing Then
            Dim manifolds = sourceFP.Entities.EntitiesByType(GetType(Manifold))
            Dim circuits = sourceFP.Entities.EntitiesByType(GetType(Circuit))

            App.AW.BeginTransaction("Copy Manifold/Circuits")

            For Each v As Manifold In manifolds
                Dim newV = CType(v.Clone, Manifold)

                newV.ID = Guid.NewGuid()

                newV.Name = String.Empty

                ' The copied circuits are not reattached here, so each new manifold starts with no
                ' circuits.
                newV.Circuits.Clear()

                currentFP.Entities.Add(newV)
            Next

            For Each v As Circuit In circuits
                Dim newV = CType(v.Clone, Circuit)

                newV.ID = Guid.NewGuid()

                newV.Name = String.Empty

                newV.ManifoldID = Nothing

                currentFP.Entities.Add(newV)
            Next

            'REORDER THE CIRCUITS
            EditorFunctions.ReOrderCircuits(currentFP.Circuits)

            App.AW.CommitTransaction()
        End If
    End Sub

#End Region

End Class
