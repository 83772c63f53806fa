Imports Belderio.Library

Namespace Belderio.Radiant

    ''' <summary>
    ''' Quantity settings of the materials list.
    ''' </summary>
    Public Class MaterialsSettings
        Implements IObjectState

        ''' <summary>Percent added to tubing quantities.</summary>
        Public Property SafetyFactorPercent As Double

        ''' <summary>A copy.</summary>
        Public Function Clone() As MaterialsSettings
            Return DirectCast(MemberwiseClone(), MaterialsSettings)
        End Function

        ''' <summary>The settings in a storage.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("SafetyFactorPercent", SafetyFactorPercent)
            Return s
        End Function

        ''' <summary>Reads what SaveState wrote.</summary>
        Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
            SafetyFactorPercent = storage.ReadDouble("SafetyFactorPercent", 0)
        End Sub

    End Class

End Namespace
