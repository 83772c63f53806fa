' Presents one or more Circuit objects as a single set of editable properties for a property
' editor. Each constructor fills the circuits list and calls ReadProperties, which wraps every
' edited property in a PropertyValue built over that list. The public properties read and write
' only those wrappers, and show mixed values as White, Nothing or an indeterminate check state.
' ApplyProperties later opens each circuit for writing and pushes the wrappers back to the
' objects, while Name goes back to a circuit only when exactly one is shown.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.Library
Imports Belderio.Units
Imports Belderio.Duct

Public Class CircuitView
  Inherits PropertyViewBase


  ''' <summary>
  ''' A Nothing circuit gives an empty view with Count 0 rather than a list holding Nothing.
  ''' </summary>
  Public Sub New(circ As Circuit)

    circuits = New List(Of Circuit)
    If circ IsNot Nothing Then circuits.Add(circ)
    ReadProperties()
  End Sub
  ''' <summary>
  ''' The parameter shadows the field, so Me.circuits is needed to reach the list created by the
  ''' field initializer.
  ''' </summary>
  Public Sub New(circuits As CircuitsCollection)


    For Each circ In circuits
      Me.circuits.Add(circ)
    Next
    ReadProperties()

  End Sub

  ''' <summary>
  ''' Circuits are opened for writing before any wrapper pushes its value to them. Name is not a
  ''' PropertyValue: it is copied only to the single circuit, so with several circuits an edited
  ''' Name is dropped.
  ''' </summary>
  Public Overrides Sub ApplyProperties()

    For Each circ In circuits
      circ.OpenForWrite()
    Next

    HasActuator.UpdateObjects()
    _color.UpdateObjects()
    TubeTypeID.UpdateObjects()
    _zone.UpdateObjects()

    _showSpacing.UpdateObjects()
    DisplayDesignSpacing1.UpdateObjects()
    DisplayDesignSpacing2.UpdateObjects()
    If _circ IsNot Nothing Then _circ.Name = Name

  End Sub

  Private circuits As New List(Of Circuit)
  Private _circ As Circuit

  Private _color As PropertyValue(Of System.Drawing.Color)
  Public Property Color As System.Drawing.Color
    Get
      ' White is only a display fallback for mixed colours; the getter never stores it.
      If _color.HasMultipleValues Then
        Return System.Drawing.Color.White
      Else
        Return _color.Value
      End If
    End Get
    Set(value As System.Drawing.Color)
      _color.Value = value
    End Set
  End Property

  Public Property Name As String

  ''' <summary>
  ''' Recreating the wrappers discards any edits not yet applied. With exactly one circuit, _circ
  ''' keeps it so ApplyProperties can write Name back; otherwise _circ is cleared and Name keeps
  ''' whatever it held.
  ''' </summary>
  Protected Overrides Sub ReadProperties()

    _color = New PropertyValue(Of System.Drawing.Color)(circuits, "Color")
    TubeTypeID = New PropertyValue(Of String)(circuits, "TubeTypeID")
    _zone = New PropertyValue(Of Zone)(circuits, "Zone")
    HasActuator = New PropertyValue(Of Boolean)(circuits, "HasActuator")
    _showSpacing = New PropertyValue(Of Boolean)(circuits, "ShowSpacing")
    DisplayDesignSpacing1 = New PropertyValue(Of Measure(Of UnitLength))(circuits, "DisplayDesignSpacing1")
    DisplayDesignSpacing2 = New PropertyValue(Of Measure(Of UnitLength))(circuits, "DisplayDesignSpacing2")
    If circuits.Count = 1 Then
      _circ = circuits(0)
      Name = _circ.Name
    Else
      _circ = Nothing
    End If
  End Sub

  Private TubeTypeID As PropertyValue(Of String)
  ''' <summary>
  ''' Only the ID is stored. The getter resolves it through the provider's tube type list, so mixed
  ''' IDs, or an ID missing from that list, read as Nothing.
  ''' </summary>
  Public Property TubeType As TubeType
    Get
      If TubeTypeID.HasMultipleValues Then Return Nothing
      If LoopCADAddOnBase.RadiantProvider.TubeTypes.Contains(TubeTypeID.Value) Then
        Return LoopCADAddOnBase.RadiantProvider.TubeTypes(TubeTypeID.Value)
      Else
        Return Nothing
      End If
    End Get
    Set(value As TubeType)

      TubeTypeID.Value = value.ID

    End Set
  End Property



  Private _zone As PropertyValue(Of Zone)
  Public Property Zone As Zone
    Get
      Return _zone.Value
    End Get
    Set(value As Zone)
      _zone.Value = value
    End Set
  End Property

  Private _showSpacing As PropertyValue(Of Boolean)

  Public Property ShowSpacing As CheckState
    Get
      If Me._showSpacing.HasMultipleValues Then Return CheckState.Indeterminate
      If Me._showSpacing.Value Then Return CheckState.Checked
      Return CheckState.Unchecked


    End Get
    Set(value As CheckState)
      ' Indeterminate matches no case, so picking it leaves the stored value unchanged.
      Select Case value
        Case CheckState.Checked
          _showSpacing.Value = True
        Case CheckState.Unchecked
          _showSpacing.Value = False
      End Select
    End Set

  End Property

  Private DisplayDesignSpacing1 As PropertyValue(Of Measure(Of UnitLength))


  Private DisplayDesignSpacing2 As PropertyValue(Of Measure(Of UnitLength))

  Public Property DesignSpacing1 As Measure(Of UnitLength)
    Get
      Return DisplayDesignSpacing1.Value
    End Get
    Set(value As Measure(Of UnitLength))
      DisplayDesignSpacing1.Value = value
    End Set
  End Property
  Public Property DesignSpacing2 As Measure(Of UnitLength)
    Get
      Return DisplayDesignSpacing2.Value
    End Get
    Set(value As Measure(Of UnitLength))
      DisplayDesignSpacing2.Value = value
    End Set
  End Property

  Private HasActuator As PropertyValue(Of Boolean)

  ''' <summary>
  ''' Uses the same tri-state mapping as ShowSpacing, for the actuator flag.
  ''' </summary>
  Public Property Actuator As CheckState
    Get
      If HasActuator.HasMultipleValues Then Return CheckState.Indeterminate
      If HasActuator.Value Then Return CheckState.Checked
      Return CheckState.Unchecked
    End Get
    Set(value As CheckState)
      Select Case value
        Case CheckState.Checked
          HasActuator.Value = True
        Case CheckState.Unchecked
          HasActuator.Value = False
      End Select
    End Set

  End Property

  Public Overrides ReadOnly Property Count As Integer
    Get
      Return circuits.Count
    End Get
  End Property
End Class
