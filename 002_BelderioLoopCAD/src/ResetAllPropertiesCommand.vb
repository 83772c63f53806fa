' Resets user-entered properties on every floorplan of the current design document back to
' defaults. After a confirmation box, Execute runs the reset helpers in a fixed sequence inside
' one transaction. Each helper walks all floorplans and opens every entity for write before
' changing it. Overrides are cleared by setting them to Nothing, False or a None enum value, or by
' calling the entity's own reset method.
Imports Belderio.Radiant
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ASHRAE
Imports Belderio.HeatLoss.ASHRAE.SnowMelting
Imports Belderio.HeatLoss.CSA
Imports Belderio.CAD.Application
Imports Belderio.CAD.Collections
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Public Class ResetAllPropertiesCommand
    Inherits CommandBase

    Public Sub New()
    End Sub

    Public Overrides Function CanExecute() As Boolean
        ' Only documents of DocumentType.Design qualify, and a missing document yields False.
        If App.AW.CurrentDocument IsNot Nothing AndAlso App.AW.CurrentDocument.DocumentType = DocumentType.Design Then Return True
        Return False
    End Function

    Public Overrides Sub Execute()
        ' Execute re-checks CanExecute, so a direct call without an open design document does
        ' nothing.
        If CanExecute() Then
            Dim msg As String = "This command will reset all properties for rooms, circuits and manifolds back to their default values." & vbCrLf & vbCrLf & "Are you sure you want to continue?"
            If MsgBox(msg, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle), "Reset Properties") = MsgBoxResult.Yes Then

                ' All seven resets share this single transaction, which is committed once after
                ' the last one.
                App.AW.BeginTransaction("Reset To Defaults")
                ResetManifoldSettings()
                ResetCircuits()
                ResetRooms()
                ResetSnowMeltArea()
                ResetEdgeBase()
                ResetDoorConstructions()
                ResetWindowConstructions()
                App.AW.CommitTransaction()

            End If
        End If
    End Sub

    Private Sub ResetWindowConstructions()
        For Each fp As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            For Each element As Window In fp.Entities.EntitiesByType(GetType(Window))
                element.OpenForWrite()
                ' Setting Construction to Nothing clears the door's or window's own construction
                ' choice; the door helper below does the same.
                element.Construction = Nothing
            Next
        Next
    End Sub

    Private Sub ResetDoorConstructions()
        For Each fp As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            For Each element As Door In fp.Entities.EntitiesByType(GetType(Door))
                element.OpenForWrite()
                element.Construction = Nothing
            Next
        Next
    End Sub

    Private Sub ResetManifoldSettings()
        For Each fp As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            For Each manifold As Manifold In fp.Manifolds
                manifold.OpenForWrite()
                manifold.ManifoldSettings = Nothing
                ' Manifold settings are dropped and the design delta T is reset by the manifold's
                ' own method.
                manifold.ResetDesignDeltaT()
            Next
        Next
    End Sub

    Private Sub ResetCircuits()
        For Each Fp As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            For Each circuit As Circuit In Fp.Circuits
                circuit.OpenForWrite()
                circuit.ResetToDefaults()
            Next
        Next
    End Sub

    Private Sub ResetEdgeBase()
        For Each fp As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            For Each wall As Wall In fp.Walls
                wall.OpenForWrite()
                ' Each of the wall's above-grade construction and height and depth values is
                ' cleared, and the full-height basement flag is turned off.
                wall.AboveGradeConstruction = Nothing
                wall.AverageHeight = Nothing
                wall.DepthBelowGrade = Nothing
                wall.FullHeightBasement = False
                wall.BasementHeightAboveGrade = Nothing
            Next
        Next
    End Sub

    Private Sub ResetSnowMeltArea()
        For Each fp As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            ' Item's type is inferred from SnowMeltAreas; its two enum fields go back to None and
            ' its numeric overrides go to Nothing.
            For Each Item In fp.SnowMeltAreas
                Item.OpenForWrite()
                Item.UserUnitLoad = Nothing
                Item.SnowFreeRatio = SnowFreeAreaRatio.None
                Item.Confidence = SnowMeltConfidence.None
                Item.WindspeedMultiplier = Nothing
                Item.CharacteristicLength = Nothing
                ' The panel's defaults are restored by its own reset method.
                Item.RadiantPanel.ResetToDefaults()
            Next
        Next
    End Sub

    Private Sub ResetRooms()
        For Each fp As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            For Each Item As Room In fp.Rooms
                Item.OpenForWrite()
                ' Constructions on the additional heat-loss surfaces are reset before the room's
                ' own fields.
                Item.AdditionalHeatlossSurfaces.ResetConstructionsToDefault()
                Item.HeatingDesignTemperature = Nothing
                Item.CeilingHeight = Nothing
                Item.FloorCovering = Nothing
                Item.ManualUnitHeatLoss = Nothing
                Item.CeilingConstruction = Nothing
                Item.GrossExposedCeilingArea = Nothing
                Item.FloorConstruction = Nothing
                Item.IncludeBacklosses = False
                Item.BacklossPercent = Nothing
                Item.CrawlSpaceBelowWallHeight = Nothing
                Item.Basement = Nothing
                Item.Slab = Nothing
                Item.IncludeBacklosses = False
                ' IsAutoSupplemental is switched on, not off, as part of the reset.
                Item.IsAutoSupplemental = True
                Item.FloorRadiantPanel.ResetPanelToDefault()

                ' A room's manual heat-loss flag is cleared only when the document as a whole is
                ' not in manual mode; in manual mode each room keeps its flag.
                If Not App.AW.CurrentDocument.DesignSettings.IsManualHeatloss Then
                    Item.IsManualHeatloss = False
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Turns off custom placement and leader lines for each label at a custom location, casting
    ''' every entity to CADEntity to reach its Label; labels that are Nothing or not custom are left
    ''' as they are.
    ''' </summary>
    Private Sub ResetLabels()
        For Each fp As FloorplanDrawing In App.AW.CurrentDocument.Floorplans
            For Each obj As CADObjectBase In fp.Entities
                Dim objEntity As CADEntity = DirectCast(obj, CADEntity)

                If objEntity.Label IsNot Nothing Then
                    If objEntity.Label.CustomLocation Then
                        objEntity.Label.CustomLocation = False
                        objEntity.Label.ShowLeaderLines = False
                    End If
                End If
            Next
        Next

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Properties To Defaults"
        End Get
    End Property
End Class
