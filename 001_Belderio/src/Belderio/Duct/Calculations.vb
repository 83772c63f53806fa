Imports Belderio.Duct.ManualD
Imports Belderio.Units

Namespace Belderio.Duct

    ''' <summary>
    ''' Sizes an air handler's ducts by the equal friction method (as in ACCA Manual D):
    ''' the design friction rate is the external static pressure over the total effective
    ''' length (longest supply path plus longest return path, fittings included); each supply
    ''' terminal gets the blower flow in proportion to its load; each duct carries the flows of
    ''' the terminals downstream and is sized round (or rectangular, 8 in. high, by its
    ''' equivalent round) at the design friction rate, rounded up to a standard size and
    ''' enlarged while its velocity is above the limit: 900 fpm supply trunks, 700 fpm return
    ''' trunks, 600 fpm branches.
    ''' </summary>
    Public NotInheritable Class Calculations

#Region "Constants"
        ''' <summary>The height of rectangular ducts.</summary>
        Public Shared ReadOnly RectangularDuctHeight As Measure(Of UnitLength) = 8 * UnitLength.Inches
        Private Const SupplyTrunkVelocityLimit As Double = 900
        Private Const ReturnTrunkVelocityLimit As Double = 700
        Private Const BranchVelocityLimit As Double = 600
#End Region

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Sizes the air handler's ducts: sets its TELTotal and FrictionRate, the terminals'
        ''' flows, and each duct's DesignFlow, FinalSize and Velocity.
        ''' </summary>
        Public Shared Sub Evaluate(ByVal airHandler As AirHandler)
            Dim supplyTEL = LongestPath(airHandler.SupplyDucts)
            Dim returnTEL = LongestPath(airHandler.ReturnDucts)
            airHandler.TELTotal = supplyTEL + returnTEL
            If airHandler.TELTotal.RawValue > 0 Then
                airHandler.FrictionRate = New Measure(Of UnitFrictionRate)(airHandler.ESP.RawValue / airHandler.TELTotal.RawValue, UnitFrictionRate.Pa_per_m)
            Else
                airHandler.FrictionRate = Measure(Of UnitFrictionRate).Zero
            End If

            SetTerminalFlows(Terminals(airHandler.AllDownstreamSupplyDucts), airHandler.HeatingFlow, airHandler.CoolingFlow, True)
            SetTerminalFlows(Terminals(airHandler.AllDownstreamReturnDucts), airHandler.HeatingFlow, airHandler.CoolingFlow, False)

            For Each d In airHandler.AllDownstreamSupplyDucts
                Size(d, airHandler.FrictionRate, If(d.Runouts.Count > 0, SupplyTrunkVelocityLimit, BranchVelocityLimit))
            Next
            For Each d In airHandler.AllDownstreamReturnDucts
                Size(d, airHandler.FrictionRate, If(d.Runouts.Count > 0, ReturnTrunkVelocityLimit, BranchVelocityLimit))
            Next
        End Sub

        ''' <summary>
        ''' The longest effective length from the air handler to the end of any of the runs.
        ''' </summary>
        Public Shared Function LongestPath(ByVal runs As DuctModelCollection) As Measure(Of UnitLength)
            Dim longest = Measure(Of UnitLength).Zero
            For Each run In runs
                Dim downstream = LongestPath(run.Runouts)
                longest = Measure(Of UnitLength).Max(longest, run.EffectiveLength + downstream)
            Next
            Return longest
        End Function

        Private Shared Function Terminals(ByVal ducts As DuctModelCollection) As List(Of AirTerminal)
            Return ducts.Where(Function(d) d.AirTerminal IsNot Nothing).Select(Function(d) d.AirTerminal).ToList()
        End Function

        ''' <summary>
        ''' Shares the blower flows among the terminals: heating in proportion to their heating
        ''' loads (evenly when all are zero). Supply terminals share the cooling flow in proportion
        ''' to their cooling loads and get none when there are no cooling loads; return terminals
        ''' share it as they share heating.
        ''' </summary>
        Private Shared Sub SetTerminalFlows(ByVal terminals As List(Of AirTerminal), ByVal heatingFlow As Measure(Of UnitVolumetricFlowRate), ByVal coolingFlow As Measure(Of UnitVolumetricFlowRate), ByVal isSupply As Boolean)
            If terminals.Count = 0 Then Return
            Dim heatingShares = Shares(terminals.Select(Function(t) t.HeatingLoad.RawValue).ToList())
            Dim coolingShares = If(isSupply, Shares(terminals.Select(Function(t) t.CoolingLoad.RawValue).ToList(), False), heatingShares)
            For i = 0 To terminals.Count - 1
                terminals(i).HeatingFlow = heatingFlow * heatingShares(i)
                If coolingFlow.RawValue > 0 AndAlso coolingShares IsNot Nothing Then
                    terminals(i).CoolingFlow = coolingFlow * coolingShares(i)
                Else
                    terminals(i).CoolingFlow = Nothing
                End If
            Next
        End Sub

        Private Shared Function Shares(ByVal loads As List(Of Double), Optional ByVal evenWhenZero As Boolean = True) As List(Of Double)
            Dim total = loads.Where(Function(l) l > 0).Sum()
            If total <= 0 Then
                If Not evenWhenZero Then Return Nothing
                Return loads.Select(Function(l) 1.0 / loads.Count).ToList()
            End If
            Return loads.Select(Function(l) Math.Max(0, l) / total).ToList()
        End Function

        ''' <summary>
        ''' Sets the duct's flow from its terminals downstream and sizes it at the friction rate
        ''' within the velocity limit (ft/min).
        ''' </summary>
        Private Shared Sub Size(ByVal duct As Duct, ByVal frictionRate As Measure(Of UnitFrictionRate), ByVal velocityLimit As Double)
            Dim flow = Measure(Of UnitVolumetricFlowRate).Zero
            For Each d In duct.SelfAndDownstream()
                If d.AirTerminal IsNot Nothing Then flow = flow + d.AirTerminal.DesignFlow
            Next
            duct.DesignFlow = flow
            If flow.RawValue <= 0 OrElse frictionRate.RawValue <= 0 Then
                duct.FinalSize = New DuctSize
                duct.Velocity = Measure(Of UnitVelocity).Zero
                Return
            End If
            Dim diameter = AirDuctCalculator.StandardRoundSize(AirDuctCalculator.Diameter(flow, frictionRate))
            Dim size = SizeOf(duct.Shape, diameter)
            While AirDuctCalculator.Velocity(flow, size).ConvertTo(UnitVelocity.Feet_Per_Min) > velocityLimit
                diameter = AirDuctCalculator.NextRoundSize(diameter)
                size = SizeOf(duct.Shape, diameter)
            End While
            duct.FinalSize = size
            duct.Velocity = AirDuctCalculator.Velocity(flow, size)
        End Sub

        ''' <summary>
        ''' A round duct of the diameter, or for a rectangular duct the RectangularDuctHeight
        ''' duct of at least that equivalent diameter, its width rounded up to the inch.
        ''' </summary>
        Private Shared Function SizeOf(ByVal shape As DuctShape, ByVal diameter As Measure(Of UnitLength)) As DuctSize
            If shape <> DuctShape.Rectangular Then Return New DuctSize(diameter)
            Dim width = Math.Ceiling(AirDuctCalculator.RectangularWidth(diameter, RectangularDuctHeight).ConvertTo(UnitLength.Inches) - 0.000001)
            Return New MeasureRectangle(width * UnitLength.Inches, RectangularDuctHeight)
        End Function

    End Class

End Namespace
