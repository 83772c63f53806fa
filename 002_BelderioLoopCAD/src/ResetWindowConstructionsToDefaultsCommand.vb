' Provides a command that resets window constructions throughout the current document and a shared
' check for whether any window construction differs from a given one. Execute covers floor-plan
' windows, windows on rooms' additional walls and quick design areas in a single transaction. The
' check covers the first two for AccurateH documents and quick design areas for other types. Both
' methods reach the document through App.AW.CurrentDocument.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.HeatlossSurfaces
Imports Belderio.CAD.Document.GenericHeatlossSurfaces
Imports Belderio.HeatLoss
Public Class ResetWindowConstructionsToDefaultsCommand
    Inherits CommandBase
    ''' <summary>
    ''' Construction compared with each window; set by the constructor.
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
            App.AW.BeginTransaction("Reset Window Settings")
            For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans

                'windows on floor plan
                For Each window As Window In floor.Entities.EntitiesByType(GetType(Window))
                    If Not window.Construction.IsEqualTo(Me.buildingConstruction) Then
                        window.OpenForWrite()
                        window.Construction = Nothing
                    End If
                Next
                'wall windows
                For Each room As Room In floor.Rooms
                    ' HasAnyWindows gates write access, so rooms whose additional walls carry no
                    ' windows are not opened; the reset itself is left to ResetWindowConstructions
                    ' on the walls collection, with no comparison made here.
                    If room.AdditionalHeatlossSurfaces.Walls.HasAnyWindows() Then
                        room.OpenForWrite()
                        room.AdditionalHeatlossSurfaces.Walls.ResetWindowConstructions()
                    End If
                Next
                For Each area As QuickDesignArea In floor.QuickDesignAreas
                    ' Quick design area windows are cleared for every document type in Execute.
                    If Not area.Constructions.Window.IsEqualTo(Me.buildingConstruction) Then
                        area.OpenForWrite()
                        area.Constructions.Window = Nothing
                    End If

                Next
            Next

            App.AW.CommitTransaction()
        End If

    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reset Existing Windows"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Resets existing windows to the default settings."
        End Get
    End Property

    Public Shared Function DoCustomizationsExist(construction As BuildingConstruction) As Boolean
        If Belderio.CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            If Belderio.CAD.Application.App.AW.CurrentDocument.DocumentType = DocumentType.AccurateH Then

                For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans

                    'windows on floor plan
                    For Each window As Window In floor.Entities.EntitiesByType(GetType(Window))
                        If Not window.Construction.IsEqualTo(construction) Then
                            Return True
                        End If
                    Next
                    'wall windows
                    For Each room As Room In floor.Rooms
                        ' The same HasAnyWindows gate skips rooms before walking each generic wall
                        ' and its windows.
                        If room.AdditionalHeatlossSurfaces.Walls.HasAnyWindows() Then
                            For Each genericWall As GenericWall In room.AdditionalHeatlossSurfaces.Walls
                                For Each genericWindow As GenericWindow In genericWall.Windows
                                    ' A room with two additional walls where only the second
                                    ' wall's first window differs returns True after all of the
                                    ' first wall's windows have been checked.
                                    If Not genericWindow.Construction.IsEqualTo(construction) Then
                                        Return True
                                    End If
                                Next
                            Next
                        End If

                    Next
                Next
            Else
                For Each floor As FloorplanDrawing In Belderio.CAD.Application.App.AW.CurrentDocument.Floorplans
                    For Each area As QuickDesignArea In floor.QuickDesignAreas
                        If Not area.Constructions.Window.IsEqualTo(construction) Then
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
