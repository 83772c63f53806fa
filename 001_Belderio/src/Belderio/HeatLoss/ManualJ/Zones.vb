Imports System.Globalization
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>
    ''' Lowest and highest of a set of temperatures, as text through a template.
    ''' </summary>
    Public Class JTemperatureRange
        Private ReadOnly m_Low As Measure(Of UnitTemperature)
        Private ReadOnly m_High As Measure(Of UnitTemperature)

        Public Sub New(low As Measure(Of UnitTemperature), high As Measure(Of UnitTemperature))
            m_Low = low
            m_High = high
        End Sub

        ''' <summary>Lowest temperature; Nothing for an empty set.</summary>
        Public ReadOnly Property Low As Measure(Of UnitTemperature)
            Get
                Return m_Low
            End Get
        End Property

        ''' <summary>Highest temperature; Nothing for an empty set.</summary>
        Public ReadOnly Property High As Measure(Of UnitTemperature)
            Get
                Return m_High
            End Get
        End Property

        ''' <summary>"low - high" through the template (one value where they agree; empty for none).</summary>
        Public Function RangeText(template As IMeasureInputTemplate) As String
            If m_Low Is Nothing Then Return ""
            If m_Low.ApproxEqualTo(m_High) Then Return template.Format(m_Low)
            Return template.Format(m_Low) & " - " & template.Format(m_High)
        End Function
    End Class

    ''' <summary>Rooms sharing a heating or cooling zone and their summed load.</summary>
    Public Class JZone
        Private m_Name As String = ""
        Private m_Rooms As New JRoomCollection
        Private m_ZoneLoad As New JZoneLoad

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
        Public ReadOnly Property Rooms As JRoomCollection
            Get
                Return m_Rooms
            End Get
        End Property

        ''' <summary>The rooms' loads summed.</summary>
        Public ReadOnly Property ZoneLoad As JZoneLoad
            Get
                Return m_ZoneLoad
            End Get
        End Property
    End Class

    ''' <summary>Zones, found by name.</summary>
    Public Class JZoneCollection
        Inherits System.Collections.ObjectModel.Collection(Of JZone)

        ''' <summary>The zone of this name, added where there is none yet.</summary>
        Public Function GetOrAdd(name As String) As JZone
            For Each z In Me
                If String.Equals(z.Name, name, StringComparison.OrdinalIgnoreCase) Then Return z
            Next
            Dim n As New JZone With {.Name = name}
            Add(n)
            Return n
        End Function

        ''' <summary>Groups rooms by zone name, summing their loads.</summary>
        Friend Shared Function Group(rooms As IEnumerable(Of JRoom), zoneName As Func(Of JRoom, String)) As JZoneCollection
            Dim c As New JZoneCollection
            For Each r In rooms
                Dim z = c.GetOrAdd(If(zoneName(r), ""))
                z.Rooms.Add(r)
                If r.ZoneLoad IsNot Nothing Then
                    z.ZoneLoad.Winter.Add(r.ZoneLoad.Winter)
                    z.ZoneLoad.Summer.Add(r.ZoneLoad.Summer)
                    z.ZoneLoad.Fall.Add(r.ZoneLoad.Fall)
                End If
            Next
            For Each z In c
                For Each r In z.Rooms
                    z.ZoneLoad.Rooms.Add(r)
                Next
            Next
            Return c
        End Function
    End Class
End Namespace
