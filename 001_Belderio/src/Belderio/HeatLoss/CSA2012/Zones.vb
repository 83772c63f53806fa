Imports System.Globalization
Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012
    ''' <summary>
    ''' Rooms sharing a heating or cooling zone: their summed loads, area, air flows and the range
    ''' of their indoor temperatures.
    ''' </summary>
    Public Class CSAZone
        Private m_Name As String = ""
        Private m_Rooms As New RoomCollection
        Private m_HeatingAirflow As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        Private m_CoolingAirFlow As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero

        ''' <summary>Zone name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Rooms of the zone.</summary>
        Public ReadOnly Property Rooms As RoomCollection
            Get
                Return m_Rooms
            End Get
        End Property

        ''' <summary>Floor area of the rooms.</summary>
        Public ReadOnly Property Area As Measure(Of UnitArea)
            Get
                Return m_Rooms.Sum(Function(r) SI.M2(r.Area)) * UnitArea.Meters2
            End Get
        End Property

        ''' <summary>The rooms' heating results summed.</summary>
        Public ReadOnly Property HeatLoss As CSALoad
            Get
                Dim l As New CSALoad
                For Each r In m_Rooms
                    l.Add(r.HeatLoss)
                Next
                Return l
            End Get
        End Property

        ''' <summary>The rooms' cooling results summed.</summary>
        Public ReadOnly Property HeatGain As CSALoad
            Get
                Dim l As New CSALoad
                For Each r In m_Rooms
                    l.Add(r.HeatGain)
                Next
                Return l
            End Get
        End Property

        ''' <summary>Heating supply air of the zone's forced air rooms (set by the calculation).</summary>
        Public Property HeatingAirflow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_HeatingAirflow
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_HeatingAirflow = value
            End Set
        End Property

        ''' <summary>Cooling supply air of the zone's forced air rooms (set by the calculation).</summary>
        Public Property CoolingAirFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_CoolingAirFlow
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_CoolingAirFlow = value
            End Set
        End Property

        ''' <summary>Lowest to highest heating design temperature of the rooms.</summary>
        Public ReadOnly Property IndoorHeatingTempRange As ManualJ.JTemperatureRange
            Get
                Return Range(m_Rooms.Select(Function(r) r.HeatingDesignTemperature))
            End Get
        End Property

        ''' <summary>Lowest to highest cooling design temperature of the rooms.</summary>
        Public ReadOnly Property IndoorCoolingTempRange As ManualJ.JTemperatureRange
            Get
                Return Range(m_Rooms.Select(Function(r) r.CoolingDesignTemperature))
            End Get
        End Property

        ' The lowest and highest of the temperatures given (both Nothing when none is given).
        Private Shared Function Range(values As IEnumerable(Of Measure(Of UnitTemperature))) As ManualJ.JTemperatureRange
            Dim list = values.Where(Function(t) t IsNot Nothing).OrderBy(Function(t) SI.C(t)).ToList
            If list.Count = 0 Then Return New ManualJ.JTemperatureRange(Nothing, Nothing)
            Return New ManualJ.JTemperatureRange(list.First, list.Last)
        End Function
    End Class

    ''' <summary>Zones, found by name.</summary>
    Public Class CSAZoneCollection
        Inherits System.Collections.ObjectModel.Collection(Of CSAZone)

        ''' <summary>The zone of this name, added where there is none yet.</summary>
        Public Function GetOrAdd(name As String) As CSAZone
            For Each z In Me
                If String.Equals(z.Name, name, StringComparison.OrdinalIgnoreCase) Then Return z
            Next
            Dim n As New CSAZone With {.Name = name}
            Add(n)
            Return n
        End Function
    End Class
End Namespace
