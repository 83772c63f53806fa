' Holds the radiant panel calculator's output figures as bindable properties and tells listeners
' when they change. SetValues copies every figure and text from a results object, and ClearValues
' blanks them all. Both assign all the values first and then call OnPropertyChanged, so any
' handler that runs already sees the complete new set. The properties themselves raise nothing, so
' only these two methods refresh a bound view.
Imports Belderio.Units
Imports Belderio.Heatloss
Imports System.ComponentModel
Imports Belderio.Library
Namespace Dialogs.RadiantPanelCalculator
Public Class RadiantPanelCalculatorOutputBinder
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Copies each result field into the property of the same name, then notifies once for all of
    ''' them. A Nothing argument fails at the first read, before any property has changed. Any
    ''' property that is added here must also be given a name in OnPropertyChanged, or a view will
    ''' not pick up its value.
    ''' </summary>
    Public Sub SetValues(results As RadiantPanelCalculatorResults)
        CoolingUnitLoad = results.CoolingUnitLoad
        CoolingLoad = results.CoolingLoad
        CoolingTout = results.CoolingTout
        CoolingTempDrop = results.CoolingTempDrop
        CoolingBackLoss = results.CoolingBackLoss
        CoolingTotalLoad = results.CoolingTotalLoad
        CoolingSurfaceTemp = results.CoolingSurfaceTemp
        HeatingUnitLoad = results.HeatingUnitLoad
        HeatingLoad = results.HeatingLoad
        HeatingTout = results.HeatingTout
        HeatingTempDrop = results.HeatingTempDrop
        HeatingBackLoss = results.HeatingBackLoss
        HeatingTotalLoad = results.HeatingTotalLoad
        HeatingSurfaceTemp = results.HeatingSurfaceTemp
        CircuitFlow = results.CircuitFlow
        TotalFlow = results.TotalFlow
        Headloss = results.Headloss
        KH_Cooling_IMP_Text = results.KH_Cooling_IMP_Text
        KH_Cooling_SI_Text = results.KH_Cooling_SI_Text
        KH_Heating_IMP_Text = results.KH_Heating_IMP_Text
        KH_Heating_SI_Text = results.KH_Heating_SI_Text
        OnPropertyChanged()
    End Sub

    ''' <summary>
    ''' Measures are reset to Nothing, while the four texts get String.Empty rather than Nothing.
    ''' The single notification at the end lets the view drop every shown value together.
    ''' </summary>
    Public Sub ClearValues()
        CoolingUnitLoad = Nothing
        CoolingLoad = Nothing
        CoolingTout = Nothing
        CoolingTempDrop = Nothing
        CoolingBackLoss = Nothing
        CoolingTotalLoad = Nothing
        CoolingSurfaceTemp = Nothing
        HeatingUnitLoad = Nothing
        HeatingLoad = Nothing
        HeatingTout = Nothing
        HeatingTempDrop = Nothing
        HeatingBackLoss = Nothing
        HeatingTotalLoad = Nothing
        HeatingSurfaceTemp = Nothing
        CircuitFlow = Nothing
        TotalFlow = Nothing
        Headloss = Nothing
        KH_Cooling_IMP_Text = String.Empty
        KH_Cooling_SI_Text = String.Empty
        KH_Heating_IMP_Text = String.Empty
        KH_Heating_SI_Text = String.Empty
        OnPropertyChanged()
    End Sub

    ''' <summary>
    ''' Raises one event for each of the 21 properties, using literal names, so renaming a property
    ''' without changing its string here stops the view from refreshing. The order differs slightly
    ''' from the declarations, and the change applies the same either way. If no handler is
    ''' attached, RaiseEvent does nothing.
    ''' </summary>
    Private Sub OnPropertyChanged()
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingUnitLoad"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingLoad"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingTout"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingBackLoss"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingTempDrop"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingTotalLoad"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CoolingSurfaceTemp"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingUnitLoad"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingLoad"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingTout"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingBackLoss"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingTempDrop"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingTotalLoad"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HeatingSurfaceTemp"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("CircuitFlow"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TotalFlow"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Headloss"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("KH_Cooling_IMP_Text"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("KH_Cooling_SI_Text"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("KH_Heating_IMP_Text"))
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("KH_Heating_SI_Text"))
    End Sub

    ''' <summary>
    ''' Raised only from OnPropertyChanged, never from the property setters.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Plain auto-properties with no change notice, so assigning one directly, outside SetValues or
    ''' ClearValues, leaves a bound view showing the old value.
    ''' </summary>
    Public Property CoolingUnitLoad As Measure(Of UnitPowerFlux)
    Public Property CoolingLoad As Measure(Of UnitPower)
    Public Property CoolingTout As Measure(Of UnitTemperature)
    Public Property CoolingTempDrop As Measure(Of UnitTemperatureDiff)
    Public Property CoolingBackLoss As Measure(Of UnitPower)
    Public Property CoolingTotalLoad As Measure(Of UnitPower)
    Public Property CoolingSurfaceTemp As Measure(Of UnitTemperature)
    Public Property HeatingUnitLoad As Measure(Of UnitPowerFlux)
    Public Property HeatingLoad As Measure(Of UnitPower)
    Public Property HeatingTout As Measure(Of UnitTemperature)
    Public Property HeatingTempDrop As Measure(Of UnitTemperatureDiff)
    Public Property HeatingBackLoss As Measure(Of UnitPower)
    Public Property HeatingTotalLoad As Measure(Of UnitPower)
    Public Property HeatingSurfaceTemp As Measure(Of UnitTemperature)
    Public Property CircuitFlow As Measure(Of UnitVolumetricFlowRate)
    Public Property TotalFlow As Measure(Of UnitVolumetricFlowRate)
    Public Property Headloss As Measure(Of UnitPressure)

    ''' <summary>
    ''' The four texts are copied as given from the results object and are not built from the
    ''' measures above.
    ''' </summary>
    Public Property KH_Cooling_SI_Text As String
    Public Property KH_Cooling_IMP_Text As String
    Public Property KH_Heating_SI_Text As String
    Public Property KH_Heating_IMP_Text As String

End Class
End Namespace
