' Provides a command that resets wall constructions across the current document and a shared check
' reporting whether any wall construction differs from a given one. Execute clears floor-plan wall
' above-grade constructions and asks each room's additional walls collection to reset its
' constructions. A second pass over the floors then clears quick design area wall constructions,
' all inside one transaction. DoCustomizationsExist inspects floor-plan and room walls for
' AccurateH documents and quick design areas otherwise.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Public Class ResetWallsConstructionsToDefaultsCommand
    Inherits CommandBase
    ''' <summary>
    ''' Construction compared with each wall; set by the constructor.
    ''' </summary>
    Private buildingConstruction As BuildingConstruction
    Public Sub New(construction As BuildingConstruction)
        buildingConstruction = construction
    End Sub

    Public Overrides Function CanExecute() As Boolean
        ' Enabled only while a document is open.
        Return If(Belderio.CAD.Application.App.AW.CurrentDocument IsNot Nothing, True, False)
    End Function

    Public Overloads Overrides Sub Execute()
        If Belderio.CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            App.AW.BeginTransaction("Reset Wall Settings")
            For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans

                'walls on floor plan
                For Each wall As Wall In floor.Walls
                    ' Only the above-grade construction is compared and cleared; walls that match
                    ' are not opened for write.
                    If Not wall.AboveGradeConstruction.IsEqualTo(Me.buildingConstruction) Then
                        wall.OpenForWrite()
                        wall.AboveGradeConstruction = Nothing
                    End If
                Next
                'walls for rooms
                For Each room As Room In floor.Rooms
                    ' Room walls are not compared here: any room with at least one additional wall
                    ' is opened and ResetConstructions is called on the whole collection.
                    If room.AdditionalHeatlossSurfaces.Walls.Count > 0 Then
                        room.OpenForWrite()
                        room.AdditionalHeatlossSurfaces.Walls.ResetConstructions()
                    End If

                Next
            Next

            ' A second loop over the same floors handles quick design areas after all drawn walls
            ' are done, still within the open transaction.
            For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans
                For Each area As QuickDesignArea In floor.QuickDesignAreas
                    If Not area.Constructions.Wall.IsEqualTo(Me.buildingConstruction) Then
                        area.OpenForWrite()
                        area.Constructions.Wall = Nothing
                    End If

                Next
            Next
            ' Commits once, after both passes.
            App.AW.CommitTransaction()
        End If

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Existing Walls"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Resets existing walls to the default settings."
        End Get
    End Property

    Public Shared Function DoCustomizationsExist(construnction As BuildingConstruction) As Boolean
        If Belderio.CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            If Belderio.CAD.Application.App.AW.CurrentDocument.DocumentType = DocumentType.AccurateH Then

                For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans
                    'walls on floor plan
                    For Each wall As Wall In floor.Walls
                        ' Floor-plan walls are checked before room walls, so the first mismatch
                        ' found in either ends the search with True.
                        If Not wall.AboveGradeConstruction.IsEqualTo(construnction) Then
                            Return True
                        End If
                    Next
                    'walls for rooms
                    For Each room As Room In floor.Rooms
                        If room.AdditionalHeatlossSurfaces.Walls.Count > 0 Then
                            For Each w As GenericHeatlossSurfaces.GenericWall In room.AdditionalHeatlossSurfaces.Walls
                                ' Each generic wall's own Construction is compared, whereas
                                ' Execute resets these walls without comparing them.
                                If Not w.Construction.IsEqualTo(construnction) Then
                                    Return True
                                End If
                            Next
                        End If

                    Next
                Next
            Else
                'walls in quick design areas
                For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans
                    For Each area As QuickDesignArea In floor.QuickDesignAreas
                        If Not area.Constructions.Wall.IsEqualTo(construnction) Then
                            Return True
                        End If
                    Next
                Next
            End If
        End If


        ' Reached when no document is open or every checked construction matches.
        Return False
    End Function

End Class
