Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' A place's design weather: the outdoor temperatures the loads are sized for, its latitude
    ''' and altitude for the cooling gains, and the ground conditions for the foundation losses.
    ''' </summary>
    Public Class DesignLocation

#Region "Fields"
        Private m_ID As String = ""
        Private m_Name As String = ""
        Private m_ProvState As String = ""
        Private m_Source As String = ""
        Private m_Latitude As Double
        Private m_Altitude As Measure(Of UnitLength)
        Private m_OutdoorHeatingDesignTemp As Measure(Of UnitTemperature)
        Private m_OutdoorCoolingDesignTemp As Measure(Of UnitTemperature)
        Private m_WetBulb As Measure(Of UnitTemperature)
        Private m_MeanSoilTemp As Measure(Of UnitTemperature)
        Private m_AvgAirTempMay As Measure(Of UnitTemperature)
        Private m_Strange As Measure(Of UnitTemperatureDiff)
        Private m_MJDailyRange As ManualJ.DailyRange = ManualJ.DailyRange.Medium
        Private m_Permafrost As Boolean
        Private m_BaseLocation As DesignLocation
#End Region

#Region "Properties"
        ''' <summary>Key of the location within its source.</summary>
        Public Property ID As String
            Get
                Return m_ID
            End Get
            Set(value As String)
                m_ID = value
            End Set
        End Property

        ''' <summary>City or station name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Province or state.</summary>
        Public Property ProvState As String
            Get
                Return m_ProvState
            End Get
            Set(value As String)
                m_ProvState = value
            End Set
        End Property

        ''' <summary>The data set the location comes from (a method's climate data, or a user entry).</summary>
        Public Property Source As String
            Get
                Return m_Source
            End Get
            Set(value As String)
                m_Source = value
            End Set
        End Property

        ''' <summary>Latitude in degrees north.</summary>
        Public Property Latitude As Double
            Get
                Return m_Latitude
            End Get
            Set(value As Double)
                m_Latitude = value
            End Set
        End Property

        ''' <summary>Altitude above sea level; Nothing where not known.</summary>
        Public Property Altitude As Measure(Of UnitLength)
            Get
                Return m_Altitude
            End Get
            Set(value As Measure(Of UnitLength))
                m_Altitude = value
            End Set
        End Property

        ''' <summary>Outdoor dry bulb temperature the heating is sized for.</summary>
        Public Property OutdoorHeatingDesignTemp As Measure(Of UnitTemperature)
            Get
                Return m_OutdoorHeatingDesignTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_OutdoorHeatingDesignTemp = value
            End Set
        End Property

        ''' <summary>Outdoor dry bulb temperature the cooling is sized for; Nothing where not known.</summary>
        Public Property OutdoorCoolingDesignTemp As Measure(Of UnitTemperature)
            Get
                Return m_OutdoorCoolingDesignTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_OutdoorCoolingDesignTemp = value
            End Set
        End Property

        ''' <summary>Coincident wet bulb temperature at the cooling design condition; Nothing where not known.</summary>
        Public Property WetBulb As Measure(Of UnitTemperature)
            Get
                Return m_WetBulb
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_WetBulb = value
            End Set
        End Property

        ''' <summary>Mean annual soil (deep ground) temperature.</summary>
        Public Property MeanSoilTemp As Measure(Of UnitTemperature)
            Get
                Return m_MeanSoilTemp
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_MeanSoilTemp = value
            End Set
        End Property

        ''' <summary>Average air temperature in May; Nothing where not known.</summary>
        Public Property AvgAirTempMay As Measure(Of UnitTemperature)
            Get
                Return m_AvgAirTempMay
            End Get
            Set(value As Measure(Of UnitTemperature))
                m_AvgAirTempMay = value
            End Set
        End Property

        ''' <summary>Mean daily temperature range in summer.</summary>
        Public Property Strange As Measure(Of UnitTemperatureDiff)
            Get
                Return m_Strange
            End Get
            Set(value As Measure(Of UnitTemperatureDiff))
                m_Strange = value
            End Set
        End Property

        ''' <summary>Manual J daily range class (low below 16 °F, high above 25 °F).</summary>
        Public Property MJDailyRange As ManualJ.DailyRange
            Get
                Return m_MJDailyRange
            End Get
            Set(value As ManualJ.DailyRange)
                m_MJDailyRange = value
            End Set
        End Property

        ''' <summary>True where the ground is permanently frozen: no slab or basement loss is computed.</summary>
        Public Property Permafrost As Boolean
            Get
                Return m_Permafrost
            End Get
            Set(value As Boolean)
                m_Permafrost = value
            End Set
        End Property

        ''' <summary>For a location the user changed, the listed location it started from; otherwise Nothing.</summary>
        Public Property BaseLocation As DesignLocation
            Get
                Return m_BaseLocation
            End Get
            Set(value As DesignLocation)
                m_BaseLocation = value
            End Set
        End Property

        ''' <summary>True where the user changed the listed values.</summary>
        Public ReadOnly Property IsCustomLocation As Boolean
            Get
                Return m_BaseLocation IsNot Nothing
            End Get
        End Property

        ''' <summary>"Name, ProvState" of the listed location the values come from.</summary>
        Public ReadOnly Property BaseName As String
            Get
                Dim b = If(m_BaseLocation, Me)
                If String.IsNullOrEmpty(b.ProvState) Then Return b.Name
                Return b.Name & ", " & b.ProvState
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' A copy the user may change: it keeps this location (or this location's own base) as
        ''' its base location.
        ''' </summary>
        Public Function CreateCustom(source As String) As DesignLocation
            Dim c = Clone()
            c.m_BaseLocation = If(m_BaseLocation, Me)
            c.m_Source = source
            Return c
        End Function

        ''' <summary>A copy of the location.</summary>
        Public Function Clone() As DesignLocation
            Return DirectCast(MemberwiseClone(), DesignLocation)
        End Function

        Public Overrides Function ToString() As String
            If String.IsNullOrEmpty(m_ProvState) Then Return m_Name
            Return m_Name & ", " & m_ProvState
        End Function
#End Region
    End Class
End Namespace
