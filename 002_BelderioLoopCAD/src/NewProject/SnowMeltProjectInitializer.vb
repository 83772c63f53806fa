' Prepares a document for snow melt work by replacing its floorplans with one "Snow Melt"
' floorplan. InitializeProject does this only for snow melt projects and makes the new floorplan
' current. ClearFloorplansForSnowMelt is gentler: it keeps the existing floorplans when the first
' is already a snow melt floorplan, and it creates one only if none remain. Both methods store the
' document in m_document for their helpers.
#Region " Imports "

Imports Belderio.CAD.Document
Imports Belderio.HeatLoss

#End Region

Namespace NewProject
    Public Class SnowMeltProjectInitializer

#Region " Fields "

        Private m_document As CADDocument

#End Region

#Region " Methods "

        Public Sub InitializeProject(ByVal project As CADDocument)
            Me.m_document = project
            If project.RadiantDesignDefaults.IsSnowMeltProject Then
                InitializeFloorplansForSnowMelt(Me.m_document.Floorplans)
                ' Index 0 holds the floorplan created after the collection was cleared.
                Me.m_document.CurrentFloorplan = Me.m_document.Floorplans(0)
            End If
        End Sub

        Public Shared Sub InitializeFloorplansForSnowMelt(ByRef floorPlans As DocumentFloorplanCollection)
            floorPlans.Clear()
            floorPlans.CreateFloorplan("Snow Melt", FloorplanStructureType.SnowMeltFloorplan)
        End Sub

        Public Sub ClearFloorplansForSnowMelt(ByVal project As CADDocument)
            Me.m_document = project
            RemoveNonSnowMeltFloorplans()
            CreateFloorplanIfNoneExisting()
        End Sub

        Private Sub RemoveNonSnowMeltFloorplans()
            ' Only the first floorplan is checked; if it is snow melt, every floorplan is kept,
            ' including later non-snow-melt ones.
            If Me.m_document.Floorplans.Count > 0 AndAlso Me.m_document.Floorplans(0).StructureType <> FloorplanStructureType.SnowMeltFloorplan Then
                Me.m_document.Floorplans.Clear()
            End If
        End Sub

        Private Sub CreateFloorplanIfNoneExisting()
            If Me.m_document.Floorplans.Count = 0 Then
                Me.m_document.Floorplans.CreateFloorplan("Snow Melt", FloorplanStructureType.SnowMeltFloorplan)
            End If
        End Sub

#End Region

    End Class

End Namespace
