' Seven classes each answer the same 17 read-only Boolean flags, one for each design-condition
' field, such as building occupants, soil data, room temperatures or dew point. Each flag is a
' fixed True or False. No class holds fields or state, so every getter is a constant and any
' instance gives the same answers as another of its class. A caller holding an
' IDesignConditionsDisplayConfiguration reads whichever class it was given, and none of these
' classes refers to or chooses among the others. Properties bind to the interface through
' Implements, so their order inside a class varies from class to class with no effect.
Namespace DesignConditions

    ''' <summary>
    ''' Turns on 9 of the 17 flags: design location, cooling indoor humidity, mean soil temperature,
    ''' soil conductivity, water table, permafrost, both above-grade room temperatures and dew
    ''' point. Building occupants, both design temperature differences, heating indoor humidity,
    ''' both moisture differences and both basement room temperatures are off.
    ''' </summary>
    Public Class DisplayConfigurationManualWithBackloss

        Implements IDesignConditionsDisplayConfiguration

        ''' <summary>
        ''' Each getter returns a literal and has no setter, so the answers cannot change at run
        ''' time; changing what a configuration shows means editing the literal in that class.
        ''' </summary>
        Public ReadOnly Property BuildingOccupants As Boolean Implements IDesignConditionsDisplayConfiguration.BuildingOccupants
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Design location is on in five of the seven classes; only
        ''' DisplayConfigurationCommercialManual and DisplayConfigurationResidentialManual turn it
        ''' off.
        ''' </summary>
        Public ReadOnly Property DesignLocation As Boolean Implements IDesignConditionsDisplayConfiguration.DesignLocation
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Both design temperature differences stay off; only DisplayConfigurationCSAF28012 and
        ''' DisplayConfigurationManualJ turn them on.
        ''' </summary>
        Public ReadOnly Property DesignTempDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffHeating
            Get
                Return False

            End Get
        End Property

        Public ReadOnly Property DesignTempDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffCooling
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property IndoorHumidityCooling As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityCooling
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Heating indoor humidity is off while cooling is on, a split that only this class and
        ''' DisplayConfigurationCommercialManual make; the two seasons are separate flags, not one
        ''' shared switch.
        ''' </summary>
        Public ReadOnly Property IndoorHumidityHeating As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityHeating
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Mean soil temperature, soil conductivity and water table are all on here, so every
        ''' location soil field is shown by this class.
        ''' </summary>
        Public ReadOnly Property LocationMeanSoilTemperature As Boolean Implements IDesignConditionsDisplayConfiguration.LocationMeanSoilTemperature
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Soil conductivity is on in five classes, one more than mean soil temperature and water
        ''' table, because DisplayConfigurationManualJ keeps only this one of the three.
        ''' </summary>
        Public ReadOnly Property LocationSoilConductivity As Boolean Implements IDesignConditionsDisplayConfiguration.LocationSoilConductivity
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' In every one of the seven classes the water-table flag has the same value as the
        ''' mean-soil-temperature flag, so the two are on together in four classes and off together
        ''' in three.
        ''' </summary>
        Public ReadOnly Property LocationWaterTable As Boolean Implements IDesignConditionsDisplayConfiguration.LocationWaterTable
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property MoistureDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property MoistureDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffHeating
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Permafrost is on in every class except DisplayConfigurationManualJ.
        ''' </summary>
        Public ReadOnly Property Permafrost As Boolean Implements IDesignConditionsDisplayConfiguration.Permafrost
            Get
                Return True
            End Get
        End Property


        ''' <summary>
        ''' Above-grade room temperature is on for both seasons and basement for neither. Five
        ''' classes share this pattern, while DisplayConfigurationASHRAE and
        ''' DisplayConfigurationResidentialManual turn on heating only, both above grade and in the
        ''' basement.
        ''' </summary>
        Public ReadOnly Property RoomTemperatureAboveGradeCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeCooling
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Above-grade heating room temperature is on in all seven classes.
        ''' </summary>
        Public ReadOnly Property RoomTemperatureAboveGradeHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeHeating
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Basement cooling room temperature is off in all seven classes, so none of these
        ''' configurations ever shows it.
        ''' </summary>
        Public ReadOnly Property RoomTemperatureBasementCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementHeating
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Dew point is on only here and in DisplayConfigurationCommercialManual.
        ''' </summary>
        Public ReadOnly Property DewPoint As Boolean Implements IDesignConditionsDisplayConfiguration.DewPoint
            Get
                Return True
            End Get
        End Property


    End Class
    ''' <summary>
    ''' Turns on 7 flags: design location, mean soil temperature, soil conductivity, water table,
    ''' permafrost, and heating room temperature both above grade and in the basement. Every
    ''' humidity, moisture, temperature-difference, cooling room temperature, dew point and occupant
    ''' flag is off.
    ''' </summary>
    Public Class DisplayConfigurationASHRAE

        Implements IDesignConditionsDisplayConfiguration

        Public ReadOnly Property BuildingOccupants As Boolean Implements IDesignConditionsDisplayConfiguration.BuildingOccupants
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property DesignLocation As Boolean Implements IDesignConditionsDisplayConfiguration.DesignLocation
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property DesignTempDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffHeating
            Get
                Return False

            End Get
        End Property

        Public ReadOnly Property DesignTempDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffCooling
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Both indoor humidity flags are off in this class, and
        ''' DisplayConfigurationResidentialManual is the only other class where that holds.
        ''' </summary>
        Public ReadOnly Property IndoorHumidityCooling As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property IndoorHumidityHeating As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityHeating
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' This class matches DisplayConfigurationManualWithBackloss in all but four flags. Cooling
        ''' indoor humidity, above-grade cooling room temperature and dew point are off here, and
        ''' basement heating room temperature is on.
        ''' </summary>
        Public ReadOnly Property LocationMeanSoilTemperature As Boolean Implements IDesignConditionsDisplayConfiguration.LocationMeanSoilTemperature
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property LocationSoilConductivity As Boolean Implements IDesignConditionsDisplayConfiguration.LocationSoilConductivity
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property LocationWaterTable As Boolean Implements IDesignConditionsDisplayConfiguration.LocationWaterTable
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property MoistureDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffCooling
            Get
                Return False
            End Get
        End Property


        Public ReadOnly Property Permafrost As Boolean Implements IDesignConditionsDisplayConfiguration.Permafrost
            Get
                Return True
            End Get
        End Property


        ''' <summary>
        ''' With this flag off, no cooling room temperature of any kind is shown by this class.
        ''' </summary>
        Public ReadOnly Property RoomTemperatureAboveGradeCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureAboveGradeHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeHeating
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementCooling
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Basement heating room temperature is on only here and in
        ''' DisplayConfigurationResidentialManual.
        ''' </summary>
        Public ReadOnly Property RoomTemperatureBasementHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementHeating
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property DewPoint As Boolean Implements IDesignConditionsDisplayConfiguration.DewPoint
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property MoistureDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffHeating
            Get
                Return False
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Turns on 5 flags: cooling indoor humidity, permafrost, both above-grade room temperatures
    ''' and dew point. It differs from DisplayConfigurationManualWithBackloss in exactly four flags,
    ''' all off here: design location, mean soil temperature, soil conductivity and water table.
    ''' </summary>
    Public Class DisplayConfigurationCommercialManual
        Implements IDesignConditionsDisplayConfiguration

        Public ReadOnly Property BuildingOccupants As Boolean Implements IDesignConditionsDisplayConfiguration.BuildingOccupants
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Because this flag is off, this class shows room and humidity conditions with no
        ''' design-location field.
        ''' </summary>
        Public ReadOnly Property DesignLocation As Boolean Implements IDesignConditionsDisplayConfiguration.DesignLocation
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property DesignTempDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffHeating
            Get
                Return False

            End Get
        End Property

        Public ReadOnly Property DesignTempDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffCooling
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property IndoorHumidityCooling As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityCooling
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property IndoorHumidityHeating As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityHeating
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' With this and the next two location flags off, no soil or water-table field is shown for
        ''' this configuration.
        ''' </summary>
        Public ReadOnly Property LocationMeanSoilTemperature As Boolean Implements IDesignConditionsDisplayConfiguration.LocationMeanSoilTemperature
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property LocationSoilConductivity As Boolean Implements IDesignConditionsDisplayConfiguration.LocationSoilConductivity
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property LocationWaterTable As Boolean Implements IDesignConditionsDisplayConfiguration.LocationWaterTable
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property MoistureDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffCooling
            Get
                Return False
            End Get
        End Property


        ''' <summary>
        ''' Permafrost stays on even though design location and every soil and water-table flag are
        ''' off; DisplayConfigurationResidentialManual keeps the same combination.
        ''' </summary>
        Public ReadOnly Property Permafrost As Boolean Implements IDesignConditionsDisplayConfiguration.Permafrost
            Get
                Return True
            End Get
        End Property


        Public ReadOnly Property RoomTemperatureAboveGradeCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeCooling
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureAboveGradeHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeHeating
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementHeating
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property DewPoint As Boolean Implements IDesignConditionsDisplayConfiguration.DewPoint
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property MoistureDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffHeating
            Get
                Return False
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Turns on 10 flags: building occupants, design location, both indoor humidity flags, mean
    ''' soil temperature, soil conductivity, water table, permafrost and both above-grade room
    ''' temperatures. It differs from DisplayConfigurationCSAF28012 only in the two design
    ''' temperature difference flags.
    ''' </summary>
    Public Class DisplayConfigurationCSAF280

        Implements IDesignConditionsDisplayConfiguration

        Public ReadOnly Property BuildingOccupants As Boolean Implements IDesignConditionsDisplayConfiguration.BuildingOccupants
            Get
                ' Building occupants is on in DisplayConfigurationCSAF280,
                ' DisplayConfigurationCSAF28012 and DisplayConfigurationManualJ only.
                Return True
            End Get
        End Property
        Public ReadOnly Property DesignLocation As Boolean Implements IDesignConditionsDisplayConfiguration.DesignLocation
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Keeping both design temperature differences off is what separates this class from
        ''' DisplayConfigurationCSAF28012.
        ''' </summary>
        Public ReadOnly Property DesignTempDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffHeating
            Get
                Return False

            End Get
        End Property

        Public ReadOnly Property DesignTempDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffCooling
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property IndoorHumidityCooling As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityCooling
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Heating indoor humidity is on in this class, DisplayConfigurationCSAF28012 and
        ''' DisplayConfigurationManualJ only.
        ''' </summary>
        Public ReadOnly Property IndoorHumidityHeating As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityHeating
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' The location flags match DisplayConfigurationManualWithBackloss and
        ''' DisplayConfigurationASHRAE, with mean soil temperature, soil conductivity and water
        ''' table all on.
        ''' </summary>
        Public ReadOnly Property LocationMeanSoilTemperature As Boolean Implements IDesignConditionsDisplayConfiguration.LocationMeanSoilTemperature
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property LocationSoilConductivity As Boolean Implements IDesignConditionsDisplayConfiguration.LocationSoilConductivity
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property LocationWaterTable As Boolean Implements IDesignConditionsDisplayConfiguration.LocationWaterTable
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property MoistureDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property MoistureDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffHeating
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property Permafrost As Boolean Implements IDesignConditionsDisplayConfiguration.Permafrost
            Get
                Return True
            End Get
        End Property


        Public ReadOnly Property RoomTemperatureAboveGradeCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeCooling
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureAboveGradeHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeHeating
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementHeating
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Dew point is off here although cooling indoor humidity is on, which shows that the two
        ''' flags do not depend on each other.
        ''' </summary>
        Public ReadOnly Property DewPoint As Boolean Implements IDesignConditionsDisplayConfiguration.DewPoint
            Get
                Return False
            End Get
        End Property


    End Class
    ''' <summary>
    ''' Turns on 12 flags, the most of any class: everything in DisplayConfigurationCSAF280 plus
    ''' both design temperature differences. The five flags left off are both moisture differences,
    ''' both basement room temperatures and dew point.
    ''' </summary>
    Public Class DisplayConfigurationCSAF28012

        Implements IDesignConditionsDisplayConfiguration

        Public ReadOnly Property BuildingOccupants As Boolean Implements IDesignConditionsDisplayConfiguration.BuildingOccupants
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property DesignLocation As Boolean Implements IDesignConditionsDisplayConfiguration.DesignLocation
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Design temperature difference is on for both seasons only here and in
        ''' DisplayConfigurationManualJ.
        ''' </summary>
        Public ReadOnly Property DesignTempDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffHeating
            Get
                Return True

            End Get
        End Property

        Public ReadOnly Property DesignTempDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffCooling
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property IndoorHumidityCooling As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityCooling
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property IndoorHumidityHeating As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityHeating
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property LocationMeanSoilTemperature As Boolean Implements IDesignConditionsDisplayConfiguration.LocationMeanSoilTemperature
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property LocationSoilConductivity As Boolean Implements IDesignConditionsDisplayConfiguration.LocationSoilConductivity
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property LocationWaterTable As Boolean Implements IDesignConditionsDisplayConfiguration.LocationWaterTable
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Moisture differences stay off; DisplayConfigurationManualJ is the only class that turns
        ''' them on.
        ''' </summary>
        Public ReadOnly Property MoistureDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property MoistureDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffHeating
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Permafrost is on together with mean soil temperature and water table, as in every class
        ''' that shows those two flags.
        ''' </summary>
        Public ReadOnly Property Permafrost As Boolean Implements IDesignConditionsDisplayConfiguration.Permafrost
            Get
                Return True
            End Get
        End Property


        Public ReadOnly Property RoomTemperatureAboveGradeCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeCooling
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureAboveGradeHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeHeating
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementHeating
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property DewPoint As Boolean Implements IDesignConditionsDisplayConfiguration.DewPoint
            Get
                Return False
            End Get
        End Property

    End Class   '  Public Class DisplayConfigurationCSAF28012
    ''' <summary>
    ''' This is the display config for Residential Manual J calcs.
    ''' </summary>
    Public Class DisplayConfigurationManualJ

        Implements IDesignConditionsDisplayConfiguration

        ''' <summary>
        ''' DisplayConfigurationManualJ turns on 11 flags. Compared with
        ''' DisplayConfigurationCSAF28012, it adds both moisture differences and drops mean soil
        ''' temperature, water table and permafrost, while soil conductivity stays on. Building
        ''' occupants is on, as in both CSAF280 classes.
        ''' </summary>
        Public ReadOnly Property BuildingOccupants As Boolean Implements IDesignConditionsDisplayConfiguration.BuildingOccupants
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property DesignLocation As Boolean Implements IDesignConditionsDisplayConfiguration.DesignLocation
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property DesignTempDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffHeating
            Get
                Return True

            End Get
        End Property

        Public ReadOnly Property DesignTempDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffCooling
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' All four humidity and moisture flags are on in this class, but dew point stays off.
        ''' </summary>
        Public ReadOnly Property IndoorHumidityCooling As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityCooling
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property IndoorHumidityHeating As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityHeating
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Mean soil temperature is off while soil conductivity below is on; this is the only class
        ''' where those two flags differ.
        ''' </summary>
        Public ReadOnly Property LocationMeanSoilTemperature As Boolean Implements IDesignConditionsDisplayConfiguration.LocationMeanSoilTemperature
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property LocationSoilConductivity As Boolean Implements IDesignConditionsDisplayConfiguration.LocationSoilConductivity
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property LocationWaterTable As Boolean Implements IDesignConditionsDisplayConfiguration.LocationWaterTable
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Both moisture difference flags are on only in this class.
        ''' </summary>
        Public ReadOnly Property MoistureDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffCooling
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property MoistureDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffHeating
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Permafrost is off only here, and all six other classes turn it on.
        ''' </summary>
        Public ReadOnly Property Permafrost As Boolean Implements IDesignConditionsDisplayConfiguration.Permafrost
            Get
                Return False
            End Get
        End Property


        Public ReadOnly Property RoomTemperatureAboveGradeCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeCooling
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureAboveGradeHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeHeating
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementHeating
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property DewPoint As Boolean Implements IDesignConditionsDisplayConfiguration.DewPoint
            Get
                Return False
            End Get
        End Property

    End Class   '  Class DisplayConfiguration_ManualJ

    ''' <summary>
    ''' This is the display config for uses other than Residential Manual J calcs.
    ''' </summary>
    Public Class DisplayConfigurationResidentialManual

        Implements IDesignConditionsDisplayConfiguration

        ''' <summary>
        ''' DisplayConfigurationResidentialManual turns on only 3 flags, the fewest of any class:
        ''' permafrost, above-grade heating room temperature and basement heating room temperature.
        ''' Everything else is off, including building occupants here.
        ''' </summary>
        Public ReadOnly Property BuildingOccupants As Boolean Implements IDesignConditionsDisplayConfiguration.BuildingOccupants
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property DesignLocation As Boolean Implements IDesignConditionsDisplayConfiguration.DesignLocation
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property DesignTempDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffHeating
            Get
                Return False

            End Get
        End Property

        Public ReadOnly Property DesignTempDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.DesignTempDiffCooling
            Get
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Every humidity, moisture and dew point flag is off in this class, so no moisture-related
        ''' field is shown.
        ''' </summary>
        Public ReadOnly Property IndoorHumidityCooling As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property IndoorHumidityHeating As Boolean Implements IDesignConditionsDisplayConfiguration.IndoorHumidityHeating
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property LocationMeanSoilTemperature As Boolean Implements IDesignConditionsDisplayConfiguration.LocationMeanSoilTemperature
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property LocationSoilConductivity As Boolean Implements IDesignConditionsDisplayConfiguration.LocationSoilConductivity
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property LocationWaterTable As Boolean Implements IDesignConditionsDisplayConfiguration.LocationWaterTable
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property MoistureDiffCooling As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property MoistureDiffHeating As Boolean Implements IDesignConditionsDisplayConfiguration.MoistureDiffHeating
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property Permafrost As Boolean Implements IDesignConditionsDisplayConfiguration.Permafrost
            Get
                Return True
            End Get
        End Property


        Public ReadOnly Property RoomTemperatureAboveGradeCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureAboveGradeHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureAboveGradeHeating
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementCooling As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementCooling
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property RoomTemperatureBasementHeating As Boolean Implements IDesignConditionsDisplayConfiguration.RoomTemperatureBasementHeating
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property DewPoint As Boolean Implements IDesignConditionsDisplayConfiguration.DewPoint
            Get
                Return False
            End Get
        End Property

    End Class

End Namespace
