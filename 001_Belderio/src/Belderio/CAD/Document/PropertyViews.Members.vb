Imports System.Runtime.CompilerServices
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

' What the property grid views of rooms, zones and manifolds read from the document: the quick
' design areas of a zone, the totals of the areas a manifold serves, the zones and area of
' circuits, and a room's cooling load.
Namespace Belderio.CAD.Document

    Partial Public Class Zone

        ''' <summary>The drawn areas of the document laid out by the quick design that belong to the zone.</summary>
        Public ReadOnly Property QDPanels As QuickDrawingPanelCollection
            Get
                Dim result As New QuickDrawingPanelCollection
                If m_Document Is Nothing Then Return result
                For Each fp In m_Document.Floorplans
                    For Each ra In fp.RadiantAreas
                        Dim info = TryCast(ra, IQuickDrawingDesignPanelInfo)
                        If info IsNot Nothing AndAlso info.Zone Is Me Then result.Add(info)
                    Next
                Next
                Return result
            End Get
        End Property

        ''' <summary>The cooling the radiant system gives the zone's rooms.</summary>
        Public ReadOnly Property Cooling_TotalLoad As Measure(Of UnitPower)
            Get
                Dim total As Measure(Of UnitPower) = UnitPower.Zero
                For Each r In Rooms
                    Dim load = r.Cooling_TotalRadiantLoad
                    If load IsNot Nothing Then total += load
                Next
                Return total
            End Get
        End Property

        ''' <summary>The zone's name up to its first " - " (the name itself when it has none).</summary>
        Public ReadOnly Property ShortName As String
            Get
                Dim cut = If(m_Name, String.Empty).IndexOf(" - ", StringComparison.Ordinal)
                If cut > 0 Then Return m_Name.Substring(0, cut).Trim()
                Return m_Name
            End Get
        End Property

    End Class

    Partial Public Class QuickDrawingPanelCollection

        ''' <summary>The tube spacings of the areas.</summary>
        Public ReadOnly Property SpacingRange As MeasureCollection(Of UnitLength)
            Get
                Dim result As New MeasureCollection(Of UnitLength)
                For Each p In Me
                    If p.Spacing IsNot Nothing Then result.Add(p.Spacing)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The distinct manifolds of the areas.</summary>
        Public ReadOnly Property Manifolds As ManifoldCollection
            Get
                Dim result As New ManifoldCollection
                For Each p In Me
                    If p.Manifold IsNot Nothing AndAlso Not result.Contains(p.Manifold) Then result.Add(p.Manifold)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The distinct zones of the areas.</summary>
        Public ReadOnly Property Zones As ZoneCollection
            Get
                Dim result As New ZoneCollection(Nothing)
                For Each p In Me
                    If p.Zone IsNot Nothing AndAlso Not result.Contains(p.Zone) Then result.Add(p.Zone)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The tube of all the circuits: circuits x circuit length of each area.</summary>
        Public ReadOnly Property TotalTubingLength As Measure(Of UnitLength)
            Get
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                For Each p In Me
                    If p.CircuitLength IsNot Nothing Then total += p.CircuitLength * p.NumCircuits
                Next
                Return total
            End Get
        End Property

        ''' <summary>The heated floor area of the areas.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each p In Me
                    If p.PanelArea IsNot Nothing Then total += p.PanelArea
                Next
                Return total
            End Get
        End Property

        ''' <summary>The circuit length of each area that has circuits.</summary>
        Public ReadOnly Property CircuitLengths As LengthCollection
            Get
                Dim result As New LengthCollection
                For Each p In Me
                    If p.NumCircuits > 0 AndAlso p.CircuitLength IsNot Nothing Then result.Add(p.CircuitLength)
                Next
                Return result
            End Get
        End Property

        ''' <summary>Tube length per circuit: the total tube over the number of circuits (zero without circuits).</summary>
        Public ReadOnly Property AverageCircuitLength As Measure(Of UnitLength)
            Get
                If NumCircuits = 0 Then Return UnitLength.Zero
                Return TotalTubingLength / NumCircuits
            End Get
        End Property

    End Class

    Partial Public Class CircuitsCollection

        ''' <summary>The distinct zones of the circuits: of those connected to a manifold, or of all when includeUnconnected.</summary>
        Public Function ZonesServed(ByVal includeUnconnected As Boolean) As ZoneCollection
            Dim result As New ZoneCollection(Nothing)
            For Each c In Me
                If (includeUnconnected OrElse c.IsManifoldConnected) AndAlso c.Zone IsNot Nothing AndAlso Not result.Contains(c.Zone) Then result.Add(c.Zone)
            Next
            Return result
        End Function

    End Class

    ''' <summary>Values of circuit lists the property views show.</summary>
    Public Module PropertyViewExtensions

        ''' <summary>The distinct manifolds of the circuits.</summary>
        <Extension()>
        Public Function Manifolds(ByVal circuits As ObjectModel.Collection(Of Circuit)) As ManifoldCollection
            Return New CircuitsCollection(circuits).Manifolds
        End Function

    End Module

End Namespace

Namespace Belderio.CAD.Document.Building

    Partial Public Class RoomCollection

        ''' <summary>The distinct panel constructions of the rooms' floors, joined by ", ".</summary>
        Public ReadOnly Property PanelTypesText As String
            Get
                Return String.Join(", ", Me.Where(Function(r) r.FloorRadiantPanel IsNot Nothing AndAlso r.FloorRadiantPanel.RadiantPanel.PanelStructure IsNot Nothing) _
                                           .Select(Function(r) r.FloorRadiantPanel.RadiantPanel.PanelStructure.Name).Distinct())
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class Room

        ''' <summary>The cooling the water gives the room (its panel's cooling output plus back gain).</summary>
        Public ReadOnly Property Cooling_TotalLoad As Measure(Of UnitPower)
            Get
                Return Cooling_TotalRadiantLoad
            End Get
        End Property

    End Class

End Namespace
