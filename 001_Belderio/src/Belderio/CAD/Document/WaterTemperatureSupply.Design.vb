Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' What the design works out for a water temperature supply: its temperatures (kept until
    ' ClearCachedTemp, then those its manifolds need), its load and head loss.
    Partial Public Class WaterTemperatureSupply

        Private m_WaterTempID As String = String.Empty
        Private m_OwnPrimaryDesignMode As RadiantDesignMode?
        Private m_MaxHeadloss As Measure(Of UnitPressure)
        Private m_CachedHeatingTemp As Measure(Of UnitTemperature)
        Private m_CachedCoolingTemp As Measure(Of UnitTemperature)
        Private m_HeatingTempWorkedOut As Boolean
        Private m_CoolingTempWorkedOut As Boolean

        ''' <summary>The key the supply is listed under (in a quick design, "1", "2" ...); the text of its ID unless set.</summary>
        Public Property WaterTempID As String
            Get
                If String.IsNullOrEmpty(m_WaterTempID) Then Return m_ID.ToString()
                Return m_WaterTempID
            End Get
            Set(value As String)
                m_WaterTempID = If(value, String.Empty)
            End Set
        End Property

        ''' <summary>The supply's temperature: the heating supply temperature.</summary>
        Public Property Temperature As Measure(Of UnitTemperature)
            Get
                Return Heating_Temperature
            End Get
            Set(value As Measure(Of UnitTemperature))
                If value IsNot Nothing Then Heating_Temperature = value
            End Set
        End Property

        ''' <summary>The most head loss the pump must overcome on the supply: the one the design sets, else the standard one, the largest of its manifolds'.</summary>
        Public Property MaxHeadloss As Measure(Of UnitPressure)
            Get
                Return If(m_MaxHeadloss, Manifolds.MaxHeadloss)
            End Get
            Set(value As Measure(Of UnitPressure))
                m_MaxHeadloss = value
            End Set
        End Property

        ''' <summary>The heat the supply delivers: the sum of its manifolds' worked-out heating loads.</summary>
        Public ReadOnly Property Heating_TotalPower As Measure(Of UnitPower)
            Get
                Dim total As Measure(Of UnitPower) = UnitPower.Zero
                For Each m In Manifolds
                    If m.Heating_TotalLoad IsNot Nothing Then total = total + m.Heating_TotalLoad
                Next
                Return total
            End Get
        End Property

        ''' <summary>
        ''' The heating temperature the supply's manifolds need: the highest required supply
        ''' temperature of those serving circuits (worked out once, until ClearCachedTemp), or
        ''' Nothing when none is worked out.
        ''' </summary>
        Protected Function CalculatedHeatingTemperature() As Measure(Of UnitTemperature)
            If m_CachedHeatingTemp Is Nothing Then m_CachedHeatingTemp = Manifolds.Heating_HighestRequiredTemp
            Return m_CachedHeatingTemp
        End Function

        ''' <summary>
        ''' The cooling temperature the supply's manifolds need: the lowest required cooling supply
        ''' temperature of those serving circuits (worked out once, until ClearCachedTemp), or
        ''' Nothing when none is worked out.
        ''' </summary>
        Protected Function CalculatedCoolingTemperature() As Measure(Of UnitTemperature)
            If m_CachedCoolingTemp Is Nothing Then
                For Each m In Manifolds
                    Dim t = m.Cooling_SupplyTempRequired
                    If t Is Nothing OrElse m.NumberOfCircuits = 0 Then Continue For
                    If m_CachedCoolingTemp Is Nothing OrElse t < m_CachedCoolingTemp Then m_CachedCoolingTemp = t
                Next
            End If
            Return m_CachedCoolingTemp
        End Function

        ''' <summary>
        ''' Forgets the temperatures the design gave the supply (not the user's): until it gives new
        ''' ones, the supply reads what its manifolds need, worked out again when next read.
        ''' </summary>
        Public Sub ClearCachedTemp()
            m_CachedHeatingTemp = Nothing
            m_CachedCoolingTemp = Nothing
            m_HeatingTempWorkedOut = False
            m_CoolingTempWorkedOut = False
        End Sub

        ''' <summary>
        ''' Sets up a new supply for a manifold moving onto it, in the state the manifold runs in:
        ''' heating and cooling as its present supply (or the project) provides them, the same
        ''' design mode and fluid, snow melt when the manifold is, and temperatures left to the design.
        ''' </summary>
        Public Sub CleanWaterTempToManifoldState(ByVal manifold As Manifold)
            Dim old = manifold.WaterTemperatureSupply
            m_IsSnowMelt = manifold.IsSnowMelt
            m_IsHeatingEnabled = manifold.IsRadiantHeating
            m_IsCoolingEnabled = manifold.IsRadiantCooling
            m_OwnPrimaryDesignMode = If(old IsNot Nothing AndAlso old IsNot Me, old.m_OwnPrimaryDesignMode, Nothing)
            If old IsNot Nothing AndAlso old IsNot Me Then
                m_Fluid = old.Fluid
                FluidOverride = old.FluidOverride
                ControlSchemeSettings = old.ControlSchemeSettings
            ElseIf manifold.Document IsNot Nothing Then
                m_Fluid = If(m_IsSnowMelt, manifold.Document.RadiantDesignDefaults.DefaultSnowMeltFluid, manifold.Document.RadiantDesignDefaults.DefaultHeatingFluid)
            End If
            m_IsUserHeatingTemp = False
            m_IsUserCoolingTemp = False
            ClearCachedTemp()
        End Sub

    End Class

    ' Finding a supply by its key or temperature, and clearing what the design worked out.
    Partial Public Class WaterTempSupplyCollection

        ''' <summary>The supply listed under the key (its WaterTempID), or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal waterTempID As String) As WaterTemperatureSupply
            Get
                Return Me.FirstOrDefault(Function(w) w.WaterTempID = waterTempID)
            End Get
        End Property

        ''' <summary>True when a supply is listed under the key (its WaterTempID).</summary>
        Public Overloads Function Contains(ByVal waterTempID As String) As Boolean
            Return Item(waterTempID) IsNot Nothing
        End Function

        ''' <summary>Makes every supply work its temperatures out again from its manifolds.</summary>
        Public Sub ClearCachedTemps()
            For Each w In Me
                w.ClearCachedTemp()
            Next
        End Sub

        ''' <summary>
        ''' The supply to give a manifold that needs the given temperature: the coolest supply at or
        ''' above it, else (none is hot enough) the hottest. Nothing when the list is empty.
        ''' </summary>
        Public Function FindWaterTempSupply(ByVal requiredTemp As Measure(Of UnitTemperature)) As WaterTemperatureSupply
            Dim best As WaterTemperatureSupply = Nothing
            Dim hottest As WaterTemperatureSupply = Nothing
            For Each w In Me
                Dim t = w.Temperature
                If t Is Nothing Then Continue For
                If hottest Is Nothing OrElse t > hottest.Temperature Then hottest = w
                If requiredTemp IsNot Nothing AndAlso t >= requiredTemp AndAlso (best Is Nothing OrElse t < best.Temperature) Then best = w
            Next
            Return If(best, hottest)
        End Function

    End Class

End Namespace
