' Presents the ceiling part of a room dialog's property values as bindable properties, reading and
' writing through the shared CeilingTab of the MJRoomDlgPropertyValues given to the constructor.
' The one-way mapping from two CeilingTab flags, SpaceAbove and OverrideDesignTemps, to one of
' three selection IDs drives the dropdown, the customizability check and the visibility of the
' override temperature rows. Setting SpaceAbove raises PropertyChanged for
' AreDesignTempOverridesVisible so bound controls can show or hide those rows. The input templates
' for the override temperatures take their limits from the design settings of the first edited
' entity's document.
Imports Belderio.Library, Belderio.CAD.Document, Belderio.HeatLoss, Belderio.Units
Imports Belderio.CAD.Application
Namespace PropertyControls.BindingWrapperClasses
Friend Class MJCeilingPropertiesView
    Inherits MJRoomDlgViewBase
    Implements System.ComponentModel.INotifyPropertyChanged

    Private _rPropertyValues As MJRoomDlgPropertyValues

    Public Const ID_Conditioned As String = "ID_Conditioned"
    Public Const ID_UnConditioned As String = "ID_UnConditioned"
    Public Const ID_Custom As String = "ID_Custom"

    Public Sub New(ByVal rPropertyValues As MJRoomDlgPropertyValues)
        _rPropertyValues = rPropertyValues
    End Sub

    Public Overrides Sub DoUpdate()
        _rPropertyValues.CeilingTab.DoUpdate()
    End Sub

    Public Property Height() As Measure(Of UnitLength)
        Get
            Return _rPropertyValues.CeilingTab.Height.Value
        End Get
        Set(ByVal value As Measure(Of UnitLength))
            _rPropertyValues.CeilingTab.Height.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True for unconditioned or custom, False for conditioned whatever FloorplanAbove is,
    ''' and, when SpaceAbove is empty because of mixed selections, False only if a floorplan above
    ''' exists.
    ''' </summary>
    Public Function SpaceAbove_IsCustomizable() As Boolean
        'If SpaceAbove is custom, CanUpdate should be off
        If Not String.IsNullOrEmpty(SpaceAbove) Then
            If SpaceAbove = ID_Conditioned Then
                'room above is conditioned, if Floorplan above, must be auto-detected, else changeable
                If Not FloorplanAbove Is Nothing Then
                    Return False 'cannot customize since we are pulling data from the floorplan above
                Else
                    Return False 'Cannot customize a conditioned room
                End If
            Else
                Return True
            End If
        Else
            'room above is unconditioned, if Floorplan above, values must be auto-detected, else changeable
            If Not FloorplanAbove Is Nothing Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Public Property Area() As Measure(Of UnitArea)
        Get
            Return _rPropertyValues.CeilingTab.Area.Value
        End Get
        Set(ByVal value As Measure(Of UnitArea))
            _rPropertyValues.CeilingTab.Area.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Built lazily on first read and then cached, so the Conditioned label reflects FloorplanAbove
    ''' as it was at that first read, even if it changes later.
    ''' </summary>
    Private ei As DataItemCollection
    Public ReadOnly Property GetSpaceAboveList As DataItemCollection
        Get
            If ei Is Nothing Then
                ei = New DataItemCollection()
                If FloorplanAbove Is Nothing Then
                    ei.Add(New DataItem(ID_Conditioned, "Conditioned"))
                Else
                    ei.Add(New DataItem(ID_Conditioned, "Conditioned (Auto-Detect Room Above)"))
                End If
                ei.Add(New DataItem(ID_UnConditioned, "Exposed/Unconditioned"))
                ei.Add(New DataItem(ID_Custom, "Custom"))
            End If

            Return ei
        End Get
    End Property

    Public ReadOnly Property FloorplanAbove As FloorplanDrawing
        Get
            Return _rPropertyValues.CeilingTab.FloorPlaneAbove.Value
        End Get
    End Property

    ''' <summary>
    ''' Maps the two flags to one ID: an override takes precedence, so OverrideDesignTemps True
    ''' gives ID_Custom whatever SpaceAbove holds. If either flag has mixed values across the edited
    ''' entities, the result is String.Empty, which matches no ID.
    ''' </summary>
    Public Property SpaceAbove() As String
        Get

            If Not _rPropertyValues.CeilingTab.SpaceAbove.HasMultipleValues And Not _rPropertyValues.CeilingTab.OverrideDesignTemps.HasMultipleValues Then

                If _rPropertyValues.CeilingTab.OverrideDesignTemps.Value Then
                    Return ID_Custom
                ElseIf _rPropertyValues.CeilingTab.SpaceAbove.Value Then
                    Return ID_Conditioned
                Else
                    Return ID_UnConditioned
                End If

            Else
                Return String.Empty
            End If


        End Get
        Set(ByVal value As String)
            ' ID_Custom sets only the override flag and leaves SpaceAbove as it was. A value
            ' matching no case changes nothing, but the event below is still raised.
            Select Case value
                Case ID_Conditioned
                    'Room above is conditioned
                    _rPropertyValues.CeilingTab.SpaceAbove.Value = True
                    'Turn Off design temp overrides
                    _rPropertyValues.CeilingTab.OverrideDesignTemps.Value = False
                Case ID_UnConditioned
                    _rPropertyValues.CeilingTab.SpaceAbove.Value = False
                    'Turn Off design temp overrides
                    _rPropertyValues.CeilingTab.OverrideDesignTemps.Value = False

                Case ID_Custom
                    'Turn on design temp overrides
                    'This will allow another row to be shown for the user to put in their temps
                    _rPropertyValues.CeilingTab.OverrideDesignTemps.Value = True
            End Select
            RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs("AreDesignTempOverridesVisible"))
        End Set

    End Property

    Public Property Construction() As BuildingConstruction
        Get
            Return _rPropertyValues.CeilingTab.Construction.Value
        End Get
        Set(ByVal value As BuildingConstruction)
            _rPropertyValues.CeilingTab.Construction.Value = value
        End Set
    End Property

    Public Overrides Function HasChanged() As Boolean
        Return _rPropertyValues.CeilingTab.HasChanged()
    End Function

    Public Overrides Function IsHeatlossInvalidated() As Object
        Return _rPropertyValues.CeilingTab.IsHeatlossInvalidated()
    End Function

    Public ReadOnly Property AreDesignTempOverridesVisible As Boolean
        Get
            ' A mixed OverrideDesignTemps also gives False, because the SpaceAbove getter then
            ' returns String.Empty rather than ID_Custom.
            If _rPropertyValues.CeilingTab.SpaceAbove.HasMultipleValues Then
                Return False
            Else
                Return SpaceAbove = ID_Custom
            End If
        End Get
    End Property

    'used to access design temperature overrides
    Public Property ExteriorSummerTemp() As Measure(Of UnitTemperature)
        Get
            Return _rPropertyValues.CeilingTab.ExteriorSummerTemp.Value
        End Get
        Set(ByVal value As Measure(Of UnitTemperature))
            _rPropertyValues.CeilingTab.ExteriorSummerTemp.Value = value
        End Set
    End Property
    Public Property ExteriorWinterTemp() As Measure(Of UnitTemperature)
        Get
            Return _rPropertyValues.CeilingTab.ExteriorWinterTemp.Value

        End Get
        Set(ByVal value As Measure(Of UnitTemperature))
            _rPropertyValues.CeilingTab.ExteriorWinterTemp.Value = value
        End Set
    End Property
    ''' <summary>
    ''' Clones the shared application template so that changing its limits does not alter the
    ''' original. With no entities, the clone keeps the original limits. Otherwise the lowest
    ''' allowed summer override is the document's above-grade room cooling temperature, and the
    ''' highest is 150 °F.
    ''' </summary>
    ReadOnly Property ExteriorSummerTempOverrideInputTemplate As MeasureInputTemplate(Of UnitTemperature)
        Get
            Dim template = CType(App.AW.MeasureInputTemplates.RoomCoolingTemperatureInputTemplate.Clone, MeasureInputTemplate(Of UnitTemperature))


            If _rPropertyValues.Entities.Count > 0 Then

                template.Min = _rPropertyValues.Entities(0).Document.DesignSettings.RoomCoolingTempAboveGrade
                template.Max = 150 * UnitTemperature.Fahernheit

            End If

            Return template
        End Get
    End Property
    ''' <summary>
    ''' The same approach for winter: the range runs from -75 °F up to the document's above-grade
    ''' room heating temperature, and is set only when there is at least one entity.
    ''' </summary>
    ReadOnly Property ExteriorWinterTempOverrideInputTemplate As MeasureInputTemplate(Of UnitTemperature)
        Get
            Dim template = CType(App.AW.MeasureInputTemplates.RoomHeatingTemperatureInputTemplate.Clone, MeasureInputTemplate(Of UnitTemperature))


            If _rPropertyValues.Entities.Count > 0 Then
                template.Min = -75 * UnitTemperature.Fahernheit
                template.Max = _rPropertyValues.Entities(0).Document.DesignSettings.RoomTempAboveGrade
            End If

            Return template
        End Get
    End Property

    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

End Class


End Namespace
