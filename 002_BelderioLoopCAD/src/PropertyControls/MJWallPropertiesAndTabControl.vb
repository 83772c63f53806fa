' Holds a wall settings editor for one or more selected walls. Initialize stores the entities and
' calls RefreshDisplay, which rebuilds the tab property values and a binding wrapper from the
' walls and passes them to WallSettingsControl1. DoUpdate opens every entity for write and then
' pushes the edited values through that same wrapper, so Initialize must run before DoUpdate.
Imports System.ComponentModel
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD.PropertyControls.BindingWrapperClasses

Namespace PropertyControls
Public Class MJWallPropertiesAndTabControl
    Implements IEntityPropertyControl
    Private wallsTabProperties As MJRoomDlgPropertyValues.WallsTabProperties
    Private CADTitleTextBox_Binding As WallsTabBindingWrapper
    Private mEntities As EntityCollection


    Private ReadOnly Property Title As String Implements IEntityPropertyControl.Title
        Get
            Return WallSettingsControl1.Title
        End Get
    End Property

    ''' <summary>
    ''' Puts the single entity into a collection so that both overloads share one path.
    ''' </summary>
    Public Sub Initialize(entity As CADEntity) Implements IEntityPropertyControl.Initialize
        Dim ents As New EntityCollection
        ents.Add(entity)
        Initialize(ents)
    End Sub
    Public Sub Initialize(entities As EntityCollection) Implements IEntityPropertyControl.Initialize
        mEntities = entities
        RefreshDisplay()
    End Sub


    Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay

        Dim lWalls As New List(Of Wall)

        ' Each entity is cast to Wall, so any non-Wall entity in the collection makes this loop
        ' throw.
        For Each wallEntity As Wall In mEntities
            lWalls.Add(wallEntity)
        Next

        wallsTabProperties = New MJRoomDlgPropertyValues.WallsTabProperties(lWalls)
        CADTitleTextBox_Binding = New WallsTabBindingWrapper(wallsTabProperties)

        Me.WallSettingsControl1.SetPropertyValues(CADTitleTextBox_Binding)
        Me.WallSettingsControl1.RefreshDisplay()

    End Sub
    Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate
        ' Entities are opened for write before the wrapper writes the edited values back to them.
        mEntities.OpenAllForWrite()
        CADTitleTextBox_Binding.DoUpdate()
    End Sub

    Public Sub RefreshDataBindings()
        Me.WallSettingsControl1.RefreshDataBindings()
    End Sub
End Class
End Namespace
