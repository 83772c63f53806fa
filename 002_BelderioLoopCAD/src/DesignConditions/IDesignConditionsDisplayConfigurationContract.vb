' Holds only a set of read-only flags, with nothing here to set them, so each implementing class
' decides which design condition fields appear and the page only reads them.
Namespace DesignConditions

    ''' <summary>
    ''' Which fields the design conditions page shows for a heat loss method: each property is True
    ''' when its field is shown.
    ''' </summary>
    Public Interface IDesignConditionsDisplayConfiguration
        ReadOnly Property DesignLocation As Boolean
        ''' <summary>
        ''' Heating and cooling have separate flags, so a method can show a field for one season and
        ''' hide it for the other.
        ''' </summary>
        ReadOnly Property DesignTempDiffHeating As Boolean
        ReadOnly Property DesignTempDiffCooling As Boolean
        ReadOnly Property RoomTemperatureAboveGradeHeating As Boolean
        ReadOnly Property RoomTemperatureAboveGradeCooling As Boolean
        ReadOnly Property RoomTemperatureBasementHeating As Boolean
        ReadOnly Property RoomTemperatureBasementCooling As Boolean
        ReadOnly Property IndoorHumidityHeating As Boolean
        ReadOnly Property IndoorHumidityCooling As Boolean
        ReadOnly Property MoistureDiffHeating As Boolean
        ReadOnly Property MoistureDiffCooling As Boolean
        ReadOnly Property DewPoint As Boolean
        ReadOnly Property BuildingOccupants As Boolean
        ''' <summary>
        ''' Each of the three location flags for soil and water table inputs is shown or hidden on
        ''' its own.
        ''' </summary>
        ReadOnly Property LocationMeanSoilTemperature As Boolean
        ReadOnly Property LocationSoilConductivity As Boolean
        ReadOnly Property LocationWaterTable As Boolean
        ReadOnly Property Permafrost As Boolean
    End Interface

End Namespace
