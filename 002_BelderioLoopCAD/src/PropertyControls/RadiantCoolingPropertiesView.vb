' A view model that exposes cooling design settings for data binding, reading and writing them
' through the two settings objects held in its fields. Setting room temperature or humidity
' signals DewPoint and the supply-water floor, then calls VerifyTempRanges. VerifyTempRanges
' raises the stored minimum supply water temperature to that floor if it has fallen below it.
' Every change is announced through PropertyChanged, so bound controls refresh dependent values.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Units
Imports Belderio.CAD
Imports Belderio.CAD.Document

Namespace PropertyControls
    Public Class RadiantCoolingPropertiesView
        Implements INotifyPropertyChanged
        Dim designDefaults As DesignDefaults
        Dim radiantDesignDefaults As RadiantDesignDefaults

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Both settings objects are kept, and later reads and writes go to them, so construct this
        ''' after those settings are loaded.
        ''' </summary>
        Public Sub New(ByRef designSettings As DesignDefaults, ByRef radiantSettings As RadiantDesignDefaults)
            designDefaults = designSettings
            radiantDesignDefaults = radiantSettings
        End Sub

        Public Property DefaultRoomTemperature As Measure(Of UnitTemperature)
            Get
                Return designDefaults.RoomCoolingTempAboveGrade
            End Get
            Set(value As Measure(Of UnitTemperature))
                ' DewPoint is read back from the design defaults, so it is announced as changed
                ' along with the room temperature.
                designDefaults.RoomCoolingTempAboveGrade = value
                NotifyPropertyChanged()
                NotifyPropertyChanged("DewPoint")
                VerifyTempRanges()
            End Set
        End Property

        Public Property IndoorHumidity As Double
            Get
                Return designDefaults.IndoorHumidityPercent_Cooling
            End Get
            Set(value As Double)
                designDefaults.IndoorHumidityPercent_Cooling = value
                NotifyPropertyChanged()
                NotifyPropertyChanged("DewPoint")
                VerifyTempRanges()
            End Set
        End Property

        ''' <summary>
        ''' Runs after any input that can move the dew point: it announces the new floor, then
        ''' raises the stored minimum supply temperature to that floor if it sits below it.
        ''' </summary>
        Private Sub VerifyTempRanges()
            NotifyPropertyChanged("MinimumSupplyWaterTemperatureMinimumValue")
            If (radiantDesignDefaults.MinCoolingSupplyWaterTemp < MinimumSupplyWaterTemperatureMinimumValue) Then
                MinimumSupplyWaterTemperature = MinimumSupplyWaterTemperatureMinimumValue
                NotifyPropertyChanged("MinimumSupplyWaterTemperature")
            End If
        End Sub

        Public ReadOnly Property DewPoint As Measure(Of UnitTemperature)
            Get
                Return designDefaults.Cooling_DewPoint
            End Get
        End Property

        Public Property MinimumSupplyWaterTemperature As Measure(Of UnitTemperature)
            Get
                ' The floor is applied here only for display and is not written back;
                ' VerifyTempRanges is what writes it back.
                Dim temp As Measure(Of UnitTemperature) = radiantDesignDefaults.MinCoolingSupplyWaterTemp
                If (temp < MinimumSupplyWaterTemperatureMinimumValue) Then
                    temp = MinimumSupplyWaterTemperatureMinimumValue
                End If
                Return temp
            End Get
            Set(value As Measure(Of UnitTemperature))
                ' Stored as given, with no check against the floor; a value below it still reads
                ' back as the floor.
                radiantDesignDefaults.MinCoolingSupplyWaterTemp = value
                NotifyPropertyChanged()
            End Set
        End Property

        Public ReadOnly Property MinimumSupplyWaterTemperatureMinimumValue As Measure(Of UnitTemperature)
            Get
                ' The floor sits 0.05 °F below dew point plus offset, so a value equal to dew
                ' point plus offset passes the check. For example, a 55 °F dew point with a 2 °F
                ' offset gives a floor of 56.95 °F.
                Return DewPoint + LoopCADAddOnBase.RadiantCalculations.Cooling_MinOffsetAboveDewPoint - 0.05 * UnitTemperatureDiff.Fahernheit
            End Get
        End Property

        Public Function GetMinimumSupplyWaterTemperatureMessage(displayTemplate As MeasureTemplate(Of UnitTemperatureDiff)) As String
            Dim msg As String = "Supply Temperature limited to Dew Point"
            Dim offset As Measure(Of UnitTemperatureDiff) = LoopCADAddOnBase.RadiantCalculations.Cooling_MinOffsetAboveDewPoint
            ' A zero or negative offset leaves out the " + offset" part, so the message names the
            ' dew point alone.
            If (offset > UnitTemperatureDiff.Zero) Then
                msg += " + " & displayTemplate.ValueUnitsText(offset)
            End If
            Return "(" & msg & " to avoid condensation.)"
        End Function

        Public Property MinimumSurfaceTemperature As Measure(Of UnitTemperature)
            Get
                Return radiantDesignDefaults.MinCoolingFloorSurfaceTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                radiantDesignDefaults.MinCoolingFloorSurfaceTemp = value
                NotifyPropertyChanged()
            End Set
        End Property

        Public Property DesignDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Return radiantDesignDefaults.Cooling_DefaultDeltaT
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                radiantDesignDefaults.Cooling_DefaultDeltaT = value
                NotifyPropertyChanged()
            End Set
        End Property

        ''' <summary>
        ''' CallerMemberName fills in the calling property's name, so setters pass no argument;
        ''' dependent properties are named explicitly.
        ''' </summary>
        Private Sub NotifyPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = "")
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
