' Wraps one tubing coil component as a list row with Allow and Preferred check states for coil
' mapping. The read-only properties pass through to the coil's tube type and length, and
' DisplayLength is formatted by the circuit length template. The two setters keep the flags in
' step with the ID lists of the CoilMappingSettings given to the constructor. Clearing Allow also
' clears Preferred, and setting Preferred also sets Allow. IDs are added to a list only when they
' are absent.
Imports Belderio.Units

Public Class CoilStockListItem

    Private m_TubeTypeName As String
    Private m_TubeTypeId As String
    Private m_Length As Measure(Of UnitLength)
    Private _Coil As Radiant.GenericMaterials.Radiant.Components.TubingCoilComponent
    Private _Allow As Boolean
    Private _Prefered As Boolean
    ''' <summary>
    ''' The setters add and remove this coil's ID in the PreferedCoilIDs and NotAllowedCoilIDs lists
    ''' of this settings object.
    ''' </summary>
    Private _CoilMappingSettings As Radiant.CoilMappingSettings

    Public Sub New(coil As Radiant.GenericMaterials.Radiant.Components.TubingCoilComponent, allow As Boolean, preferred As Boolean, coilMappingSettings As Radiant.CoilMappingSettings)
        _Coil = coil
        _Allow = allow
        _Prefered = preferred
        _CoilMappingSettings = coilMappingSettings
    End Sub

    Public ReadOnly Property Coil() As Radiant.GenericMaterials.Radiant.Components.TubingCoilComponent
        Get
            Return _Coil
        End Get
    End Property

    Public ReadOnly Property TubeType() As String
        Get
            Return _Coil.TubeType.Text
        End Get

    End Property

    Public ReadOnly Property TubeTypeID() As String
        Get
            Return _Coil.TubeType.ID
        End Get
    End Property

    Public ReadOnly Property Length() As Measure(Of UnitLength)
        Get
            Return _Coil.Length
        End Get

    End Property

    Public ReadOnly Property DisplayLength() As String
        Get
            Return LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.ValueText(Me.Length)
        End Get
    End Property

    Public Property Allow() As Boolean
        Get
            Return _Allow
        End Get
        Set(ByVal value As Boolean)
            ' Disallowing a coil also drops its preferred status, so its ID moves from the
            ' preferred list to the not-allowed list.
            If Not value Then
                _Prefered = False
                If _CoilMappingSettings.PreferedCoilIDs.Contains(_Coil.ID) Then
                    _CoilMappingSettings.PreferedCoilIDs.Remove(_Coil.ID)
                End If
                If Not _CoilMappingSettings.NotAllowedCoilIDs.Contains(_Coil.ID) Then
                    _CoilMappingSettings.NotAllowedCoilIDs.Add(_Coil.ID)
                End If
            Else
                ' Re-allowing a coil only removes it from the not-allowed list and does not
                ' restore Preferred.
                If _CoilMappingSettings.NotAllowedCoilIDs.Contains(_Coil.ID) Then
                    _CoilMappingSettings.NotAllowedCoilIDs.Remove(_Coil.ID)
                End If
            End If
            _Allow = value
        End Set
    End Property

    Public Property Preferred() As Boolean
        Get
            Return _Prefered
        End Get
        Set(ByVal value As Boolean)
            ' Preferring a coil implies allowing it, so _Allow is set directly and the ID leaves
            ' the not-allowed list. Turning Preferred off leaves Allow unchanged.
            If value Then
                _Allow = True
                If Not _CoilMappingSettings.PreferedCoilIDs.Contains(_Coil.ID) Then
                    _CoilMappingSettings.PreferedCoilIDs.Add(_Coil.ID)
                End If
                If _CoilMappingSettings.NotAllowedCoilIDs.Contains(_Coil.ID) Then
                    _CoilMappingSettings.NotAllowedCoilIDs.Remove(_Coil.ID)
                End If
            Else
                If _CoilMappingSettings.PreferedCoilIDs.Contains(_Coil.ID) Then
                    _CoilMappingSettings.PreferedCoilIDs.Remove(_Coil.ID)
                End If
            End If
            _Prefered = value
        End Set
    End Property

End Class
