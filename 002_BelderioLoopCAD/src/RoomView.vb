' Gathers the Room entities from an entity collection and exposes their name, zone, default
' spacing and panel structure as shared property wrappers for a property editor. ReadProperties
' builds the wrappers, using dotted paths to reach values on each room's radiant panel, and
' ApplyProperties writes back only the name.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Imports Belderio.Radiant
Imports Belderio.Units

Public Class RoomView
  Inherits PropertyViewBase

  Private rooms As List(Of Room)

  ''' <summary>
  ''' Entities of other types are skipped, so Count reflects rooms only and may be 0.
  ''' </summary>
  Public Sub New(entities As EntityCollection)
    rooms = New List(Of Room)

    For Each entity In entities
      If TypeOf entity Is Room Then
        rooms.Add(entity)
      End If
    Next

  End Sub

  Public Overrides ReadOnly Property Count As Integer
    Get
      Return rooms.Count
    End Get
  End Property

  Public Overrides Sub ApplyProperties()
    _name.UpdateObjects()
    'only names can be changed on the room viewer
  End Sub

  Protected Overrides Sub ReadProperties()

    _name = New PropertyValue(Of String)(rooms, "Name")
    _zone = New PropertyValue(Of String)(rooms, "Zone")
    ' Default spacing and panel structure are read here but have no public property on this view.
    _defaultSpacing = New PropertyValue(Of Measure(Of UnitLength))(rooms, "RadiantPanel.DefaultSpacing")
    _radiantPanelStructure = New PropertyValue(Of RadiantPanelStructure)(rooms, "RadiantPanel.PanelStructure")


  End Sub

  Private _name As PropertyValue(Of String)
  Private _zone As PropertyValue(Of String)
  Private _radiantPanelStructure As PropertyValue(Of RadiantPanelStructure)
  Private _defaultSpacing As PropertyValue(Of Measure(Of UnitLength))

  Public Property Name As String
    Get
      Return _name.Value
    End Get
    Set(value As String)
      _name.Value = value
    End Set
  End Property

  Public Property Zone As String
    Get
      Return _zone.Value
    End Get
    Set(value As String)
      _zone.Value = value
    End Set
  End Property

End Class
