Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' A water temperature of a quick design (an entry of its QuickDesignSettings.WaterTemps): the
    ''' temperature the quick design manifolds keyed to its WaterTempID (the supply's) are supplied at.
    ''' </summary>
    <Serializable()>
    Public Class QuickDesignWaterTemp
        Inherits WaterTemperatureSupply

        Private m_Temperature As Measure(Of UnitTemperature)

        ''' <summary>Makes a water temperature of the document's quick design, with no temperature yet.</summary>
        Public Sub New(ByVal document As CADDocument)
            Me.Document = document
        End Sub

        ''' <summary>
        ''' The supply temperature, or Nothing until one is given; setting one also sets the
        ''' supply's heating temperature.
        ''' </summary>
        Public Shadows Property Temperature As Measure(Of UnitTemperature)
            Get
                Return m_Temperature
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_Temperature = value
                If value IsNot Nothing Then Heating_Temperature = value
            End Set
        End Property

        ''' <summary>How the water temperature is controlled (the supply's control scheme settings).</summary>
        Public Property Settings As Radiant.WaterTempControlSchemeSettings
            Get
                Return ControlSchemeSettings
            End Get
            Set(value As Radiant.WaterTempControlSchemeSettings)
                ControlSchemeSettings = value
            End Set
        End Property

    End Class

End Namespace
