Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Application
Imports Belderio.Units
Imports Belderio.Library

Public Class LoopCADUnitOptions
    Implements IObjectState

#Region "Properties"

    ''' <summary>
    ''' The restore defaults match these initial values, so a missing key gives the same state as a
    ''' new instance.
    ''' </summary>
    Public Property SICircuitFlowrateUnit As String = String.Empty
    Public Property SIBlowerCapacityUnit As String = UnitVolumetricFlowRate.Liters_Per_s.UnitSymbol

#End Region

#Region "Save Restore"

    Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
        With storage
            SICircuitFlowrateUnit = .ReadString("SICircuitFlowrateUnit", String.Empty)
            ' Stored under "SIAirFlowRateUnit". Renaming the key would lose saved choices.
            SIBlowerCapacityUnit = .ReadString("SIAirFlowRateUnit", UnitVolumetricFlowRate.Liters_Per_s.UnitSymbol)
        End With
    End Sub

    Public Function SaveState() As Storage Implements IObjectState.SaveState
        Dim storage As New Storage
        With storage
            .WriteValue("SICircuitFlowrateUnit", SICircuitFlowrateUnit)
            .WriteValue("SIAirFlowRateUnit", SIBlowerCapacityUnit)

        End With
        Return storage
    End Function

#End Region

End Class
