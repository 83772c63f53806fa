' Provides a command that sets room skylight and quick design area skylight constructions in the
' current document to a given construction, plus a shared check for whether any differ. Unlike the
' other resets, which clear to Nothing, Execute assigns the stored construction itself. Both
' methods read App.AW.CurrentDocument. Execute edits inside a single transaction, and
' DoCustomizationsExist checks room skylights for AccurateH documents and quick design areas for
' all other types.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.HeatlossSurfaces
Imports Belderio.HeatLoss

Public Class ResetSkylightsConstructionsToDefaultsCommand
    Inherits CommandBase
    ''' <summary>
    ''' Construction that skylights are compared with and assigned; set by the constructor.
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
            App.AW.BeginTransaction("Reset skylight Settings")
            For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans

                'skylights in rooms
                For Each room As Room In floor.Rooms
                    ' Rooms without skylights are skipped before any scanning or write access.
                    If room.Skylights.Count > 0 Then
                        Dim hasDifferent As Boolean = False

                        ' This first pass only decides whether the room needs writing, so rooms
                        ' whose skylights all match are never opened; it stops at the first
                        ' differing skylight.
                        For Each skylight As Skylight In room.Skylights
                            If Not skylight.Construction.IsEqualTo(buildingConstruction) Then
                                hasDifferent = True
                                Exit For
                            End If
                        Next
                        If hasDifferent Then
                            ' The room, not each skylight, is opened for write before the
                            ' skylights change; a room with three skylights where only the second
                            ' differs is opened once, and only that skylight is reassigned.
                            room.OpenForWrite()
                            For Each skylight As Skylight In room.Skylights
                                If Not skylight.Construction.IsEqualTo(Me.buildingConstruction) Then
                                    skylight.Construction = Me.buildingConstruction
                                End If
                            Next
                        End If
                    End If
                Next
                For Each area As QuickDesignArea In floor.QuickDesignAreas
                    ' Quick design areas receive the construction directly, in every document
                    ' type.
                    If Not area.Constructions.Skylight.IsEqualTo(buildingConstruction) Then
                        area.OpenForWrite()
                        area.Constructions.Skylight = buildingConstruction
                    End If

                Next
            Next

            App.AW.CommitTransaction()
        End If

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Existing Skylights"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Resets existing skylights to the default settings."
        End Get
    End Property

    Public Shared Function DoCustomizationsExist(construction As BuildingConstruction) As Boolean
        If Belderio.CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            If Belderio.CAD.Application.App.AW.CurrentDocument.DocumentType = DocumentType.AccurateH Then
                For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans
                    For Each room As Room In floor.Rooms
                        For Each skylight As Skylight In room.Skylights
                            ' Skylights with no construction set are not counted as customizations
                            ' in this check.
                            If skylight.Construction IsNot Nothing Then
                                If Not skylight.Construction.IsEqualTo(construction) Then
                                    Return True
                                End If
                            End If
                        Next
                    Next
                Next
            Else
                For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans
                    For Each area As QuickDesignArea In floor.QuickDesignAreas
                        If Not area.Constructions.Skylight.IsEqualTo(construction) Then
                            Return True
                        End If
                    Next
                Next
            End If
        End If


        ' Reached when no document is open or nothing differs.
        Return False
    End Function

End Class
