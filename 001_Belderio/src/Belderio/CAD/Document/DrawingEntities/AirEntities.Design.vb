Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class AirDuct

        Private m_PathSystem As ConnectorSystemSubType = ConnectorSystemSubType.DuctSupply
        Private m_DuctFlow As ConnectorFlowDirection = ConnectorFlowDirection.FlowOutOfNode
        Private m_DesignFlow As Double
        Private m_DesignVelocity As Double
        Private m_AirTerminal As AirGrill

        ''' <summary>The side of the air system the duct carries (supply or return), set by the duct design update.</summary>
        Public Property PathSystem As ConnectorSystemSubType
            Get
                Return m_PathSystem
            End Get
            Set(value As ConnectorSystemSubType)
                m_PathSystem = value
            End Set
        End Property

        ''' <summary>Which way the air runs along the path: out of its start node (supply) or into it (return).</summary>
        Public Property DuctFlow As ConnectorFlowDirection
            Get
                Return m_DuctFlow
            End Get
            Set(value As ConnectorFlowDirection)
                m_DuctFlow = value
            End Set
        End Property

        ''' <summary>The system of a duct: always the ducting.</summary>
        Public ReadOnly Property Domain As ConnectorSystemDomain
            Get
                Return ConnectorSystemDomain.Ducting
            End Get
        End Property

        ''' <summary>The air flow the duct carries, as sized.</summary>
        Public Property DesignFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_DesignFlow * UnitVolumetricFlowRate.CFM
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_DesignFlow = If(value Is Nothing, 0, value.ConvertTo(UnitVolumetricFlowRate.CFM))
            End Set
        End Property

        ''' <summary>The air velocity in the duct at its size, as sized.</summary>
        Public Property DesignVelocity As Measure(Of UnitVelocity)
            Get
                Return m_DesignVelocity * UnitVelocity.Feet_Per_Min
            End Get
            Set(value As Measure(Of UnitVelocity))
                m_DesignVelocity = If(value Is Nothing, 0, value.ConvertTo(UnitVelocity.Feet_Per_Min))
            End Set
        End Property

        ''' <summary>The grill at the end of the duct, or Nothing.</summary>
        Public Property AirTerminal As AirGrill
            Get
                Return m_AirTerminal
            End Get
            Set(value As AirGrill)
                m_AirTerminal = value
            End Set
        End Property

        ''' <summary>The other ducts of the drawing with an end at this duct's end point (the branches that continue it).</summary>
        Public ReadOnly Property PipesAtEnd As DuctCollection
            Get
                Dim result As New DuctCollection
                If ParentDrawing Is Nothing OrElse m_Path Is Nothing OrElse m_Path.ControlPoints.Count = 0 Then Return result
                Dim all As New DuctCollection
                For Each d In ParentDrawing.Entities.OfType(Of AirDuct)()
                    If d IsNot Me AndAlso d.Path IsNot Nothing Then all.Add(d)
                Next
                For Each d In all.FindPipesAtPoint(m_Path.EndPoint)
                    result.Add(d)
                Next
                Return result
            End Get
        End Property

    End Class

    Partial Public Class AirHandler

        Private m_ESP As Double = 0.5
        Private m_BlowerCapacity As Double
        Private m_CalculateBlowerCapacity As Double
        Private m_TEL As Measure(Of UnitLength)
        Private m_FrictionRate As Measure(Of UnitFrictionRate) = Measure(Of UnitFrictionRate).Zero
        Private m_ComponentLosses As New Duct.AirHandlerComponentLoss

        ''' <summary>The external static pressure the blower gives at its rated flow.</summary>
        Public Property ESP As Measure(Of UnitPressure)
            Get
                Return m_ESP * UnitPressure.IWC
            End Get
            Set(value As Measure(Of UnitPressure))
                m_ESP = If(value Is Nothing, 0, value.ConvertTo(UnitPressure.IWC))
            End Set
        End Property

        ''' <summary>The blower's air flow.</summary>
        Public Property BlowerCapacity As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_BlowerCapacity * UnitVolumetricFlowRate.CFM
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_BlowerCapacity = If(value Is Nothing, 0, value.ConvertTo(UnitVolumetricFlowRate.CFM))
            End Set
        End Property

        ''' <summary>The blower flow the loads call for, as worked out.</summary>
        Public Property CalculateBlowerCapacity As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_CalculateBlowerCapacity * UnitVolumetricFlowRate.CFM
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_CalculateBlowerCapacity = If(value Is Nothing, 0, value.ConvertTo(UnitVolumetricFlowRate.CFM))
            End Set
        End Property

        ''' <summary>The total effective length of the ducts (longest supply plus longest return path); Nothing until sized.</summary>
        Public Property TEL As Measure(Of UnitLength)
            Get
                Return m_TEL
            End Get
            Set(value As Measure(Of UnitLength))
                m_TEL = value
            End Set
        End Property

        ''' <summary>The design friction rate the ducts are sized at.</summary>
        Public Property FrictionRate As Measure(Of UnitFrictionRate)
            Get
                Return m_FrictionRate
            End Get
            Set(value As Measure(Of UnitFrictionRate))
                m_FrictionRate = If(value, Measure(Of UnitFrictionRate).Zero)
            End Set
        End Property

        ''' <summary>The pressure losses of the coil, filter, outlets and other devices in the air path.</summary>
        Public Property ComponentLosses As Duct.AirHandlerComponentLoss
            Get
                Return m_ComponentLosses
            End Get
            Set(value As Duct.AirHandlerComponentLoss)
                m_ComponentLosses = If(value, New Duct.AirHandlerComponentLoss)
            End Set
        End Property

        ''' <summary>The available static pressure: the external static pressure less the component losses.</summary>
        Public ReadOnly Property ASP As Measure(Of UnitPressure)
            Get
                Return m_ComponentLosses.AvailableStaticPressure(ESP)
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document

    Partial Public Class AirGrill

        ''' <summary>The heating air flow, in CFM (read by SupplyAirGrill.DesignCFM).</summary>
        Protected m_HeatingCFMValue As Double
        ''' <summary>The cooling air flow, in CFM.</summary>
        Protected m_CoolingCFMValue As Double
        Private m_HeatingLoad As Double
        Private m_CoolingLoad As Double

        ''' <summary>The air flow through the grill in heating.</summary>
        Public Property HeatingCFM As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_HeatingCFMValue * UnitVolumetricFlowRate.CFM
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_HeatingCFMValue = If(value Is Nothing, 0, value.ConvertTo(UnitVolumetricFlowRate.CFM))
            End Set
        End Property

        ''' <summary>The air flow through the grill in cooling.</summary>
        Public Property CoolingCFM As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_CoolingCFMValue * UnitVolumetricFlowRate.CFM
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_CoolingCFMValue = If(value Is Nothing, 0, value.ConvertTo(UnitVolumetricFlowRate.CFM))
            End Set
        End Property

        ''' <summary>The share of its room's heating load the grill serves.</summary>
        Public Property HeatingLoad As Measure(Of UnitPower)
            Get
                Return m_HeatingLoad * UnitPower.Btu_per_Hour
            End Get
            Set(value As Measure(Of UnitPower))
                m_HeatingLoad = If(value Is Nothing, 0, value.ConvertTo(UnitPower.Btu_per_Hour))
            End Set
        End Property

        ''' <summary>The share of its room's sensible cooling load the grill serves.</summary>
        Public Property CoolingLoad As Measure(Of UnitPower)
            Get
                Return m_CoolingLoad * UnitPower.Btu_per_Hour
            End Get
            Set(value As Measure(Of UnitPower))
                m_CoolingLoad = If(value Is Nothing, 0, value.ConvertTo(UnitPower.Btu_per_Hour))
            End Set
        End Property

        ''' <summary>The zone of the grill's room, or Nothing.</summary>
        Public ReadOnly Property Zone As Zone
            Get
                Dim r = Room
                If r Is Nothing Then Return Nothing
                Return r.Zone
            End Get
        End Property

        ''' <summary>
        ''' The grill's face on the plan: RawLength along its direction (RotationDeg), RawWidth across
        ''' it, centred on its point.
        ''' </summary>
        Public ReadOnly Property Polygon2D As Polygon
            Get
                Dim a = RotationDeg * Math.PI / 180
                Dim ux = Math.Cos(a), uy = Math.Sin(a)
                Dim hl = RawLength / 2, hw = RawWidth / 2
                Dim pg As New Polygon
                For Each s In {(-1, -1), (1, -1), (1, 1), (-1, 1)}
                    pg.Points.AddNew(Point.X + s.Item1 * hl * ux - s.Item2 * hw * uy, Point.Y + s.Item1 * hl * uy + s.Item2 * hw * ux)
                Next
                Return pg
            End Get
        End Property

    End Class

    Partial Public Class SupplyAirGrill

        ''' <summary>
        ''' The air handler feeding the grill: the one reached by following the ducts of the grill's
        ''' drawing from the grill, end to end; Nothing when no duct run leads to one.
        ''' </summary>
        Public ReadOnly Property AirHandler As DrawingEntities.AirHandler
            Get
                If ParentDrawing Is Nothing Then Return Nothing
                Dim ducts = ParentDrawing.Entities.OfType(Of DrawingEntities.AirDuct)().Where(Function(d) d.Path IsNot Nothing AndAlso d.Path.ControlPoints.Count > 0).ToList()
                Dim handlers = ParentDrawing.Entities.OfType(Of DrawingEntities.AirHandler)().ToList()
                Dim seen As New HashSet(Of DrawingEntities.AirDuct)
                Dim open As New Queue(Of PointG)
                open.Enqueue(Point)
                While open.Count > 0
                    Dim p = open.Dequeue()
                    For Each h In handlers
                        If h.ContainsPoint(p) Then Return h
                        For Each c As Connector In h.Connectors
                            If c.Point.DistancePointToPoint(p) <= Connector.Tolerance Then Return h
                        Next
                    Next
                    For Each d In ducts
                        If seen.Contains(d) Then Continue For
                        If d.Path.StartPoint.DistancePointToPoint(p) <= Connector.Tolerance Then
                            seen.Add(d)
                            open.Enqueue(d.Path.EndPoint)
                        ElseIf d.Path.EndPoint.DistancePointToPoint(p) <= Connector.Tolerance Then
                            seen.Add(d)
                            open.Enqueue(d.Path.StartPoint)
                        End If
                    Next
                End While
                Return Nothing
            End Get
        End Property

    End Class

    Partial Public Class DuctNetworkNodeEntity

        Private m_FittingID As String = ""

        ''' <summary>The ID of the duct fitting chosen for the node (empty when none).</summary>
        Public Property FittingID As String
            Get
                Return m_FittingID
            End Get
            Set(value As String)
                m_FittingID = If(value, "")
            End Set
        End Property

        ''' <summary>The ducts whose air runs into the node: supply ducts ending at it, return ducts starting at it.</summary>
        Public ReadOnly Property IncommingPaths As List(Of DrawingEntities.AirDuct)
            Get
                Return AllPaths.OfType(Of DrawingEntities.AirDuct)().Where(Function(d) FlowsInto(d)).ToList()
            End Get
        End Property

        ''' <summary>The ducts whose air runs out of the node.</summary>
        Public ReadOnly Property OutgoingPaths As List(Of DrawingEntities.AirDuct)
            Get
                Return AllPaths.OfType(Of DrawingEntities.AirDuct)().Where(Function(d) Not FlowsInto(d)).ToList()
            End Get
        End Property

        ''' <summary>The side of the air system of the ducts at the node (that of the first one; supply when none).</summary>
        Public ReadOnly Property System As ConnectorSystemSubType
            Get
                Dim first = AllPaths.OfType(Of DrawingEntities.AirDuct)().FirstOrDefault()
                If first Is Nothing Then Return ConnectorSystemSubType.DuctSupply
                Return first.PathSystem
            End Get
        End Property

        ''' <summary>The square round the node that is highlighted when it is edited.</summary>
        Public ReadOnly Property BoundingPolygon As Polygon
            Get
                Return Point.SurroundingSquare(Connector.Tolerance * 2)
            End Get
        End Property

        ' Supply air runs from a duct's start to its end; return air the other way.
        Private Function FlowsInto(ByVal d As DrawingEntities.AirDuct) As Boolean
            Dim endsHere = d.Path.EndPoint.DistancePointToPoint(Point) <= PointG.Tolerance
            If d.DuctFlow = ConnectorFlowDirection.FlowIntoNode Then Return Not endsHere
            Return endsHere
        End Function

    End Class

End Namespace
