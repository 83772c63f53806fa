Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA
    ''' <summary>
    ''' The CSA F280-M90 residential heat loss method: its identity.
    ''' </summary>
    Public NotInheritable Class CSAF280
        Private Sub New()
        End Sub

        ''' <summary>Key of the method.</summary>
        Public Const MethodID As String = "CSA F280-90"
    End Class

    ''' <summary>
    ''' The CSA F280-M90 method's design locations, disclaimer and logo.
    ''' </summary>
    Public NotInheritable Class CSAData
        Private Sub New()
        End Sub

        ''' <summary>Source name the locations carry (the method's key).</summary>
        Public Const Source As String = CSAF280.MethodID

        ''' <summary>Text shown with the method's results.</summary>
        Public Const Disclaimer As String = "Heat losses are estimated following the CSA F280-M90 procedure from the data entered. " &
            "The designer remains responsible for checking the inputs and the results against the standard."

        ''' <summary>The locations, in file order.</summary>
        Public Shared Function Locations() As DesignLocationCollection
            Return DesignLocationData.Locations(Source)
        End Function

        ''' <summary>Logo (blank placeholder).</summary>
        Public Shared ReadOnly Property Logo As Image
            Get
                Return MethodLogo.Blank(120, 48)
            End Get
        End Property
    End Class

    ''' <summary>Air tightness of the envelope.</summary>
    Public Enum CSABuildingCategory
        <Description("Tight (energy efficient)")> Tight = 0
        <Description("Average (present practice)")> Average = 1
        <Description("Loose (older construction)")> Loose = 2
    End Enum

    ''' <summary>How exposed the site is to wind.</summary>
    Public Enum CSAExposureCategory
        <Description("Sheltered")> Sheltered = 0
        <Description("Normal")> Normal = 1
        <Description("Exposed")> Exposed = 2
    End Enum

    ''' <summary>Storeys above grade.</summary>
    Public Enum CSAStoreyCategory
        <Description("One storey")> One = 0
        <Description("Two storeys")> Two = 1
        <Description("Three storeys")> Three = 2
    End Enum

    ''' <summary>How many of the house's walls are shared.</summary>
    Public Enum CSABuildingType
        <Description("Detached")> Detached = 0
        <Description("Semi-detached")> SemiDetached = 1
        <Description("Row house")> Row = 2
    End Enum

    ''' <summary>
    ''' Air leakage and ventilation losses of the CSA F280-M90 method. The design air change rate
    ''' is a base rate for the envelope's tightness scaled for wind exposure, stack height and
    ''' exposed walls; the loss is the sensible heat of that air, ρ·cp·V·n·ΔT (1.08·CFM·ΔT in IP units).
    ''' </summary>
    Public NotInheritable Class CSAInfiltration
        Private Sub New()
        End Sub

        ''' <summary>Ceiling height taken for the house volume: 2.44 m (8 ft).</summary>
        Public Shared ReadOnly Property AssumedCeilingHeight As Measure(Of UnitLength)
            Get
                Return 2.44 * UnitLength.Meters
            End Get
        End Property

        ''' <summary>Design air changes per hour for the envelope and site.</summary>
        Public Shared Function DesignAirChanges(category As CSABuildingCategory, exposure As CSAExposureCategory, storeys As CSAStoreyCategory, buildingType As CSABuildingType) As Double
            Dim baseAch As Double
            Select Case category
                Case CSABuildingCategory.Tight : baseAch = 0.2
                Case CSABuildingCategory.Average : baseAch = 0.35
                Case Else : baseAch = 0.6
            End Select
            Dim exposureFactor As Double
            Select Case exposure
                Case CSAExposureCategory.Sheltered : exposureFactor = 0.85
                Case CSAExposureCategory.Normal : exposureFactor = 1.0
                Case Else : exposureFactor = 1.2
            End Select
            Dim storeyFactor As Double
            Select Case storeys
                Case CSAStoreyCategory.One : storeyFactor = 1.0
                Case CSAStoreyCategory.Two : storeyFactor = 1.1
                Case Else : storeyFactor = 1.2
            End Select
            Dim typeFactor As Double
            Select Case buildingType
                Case CSABuildingType.Detached : typeFactor = 1.0
                Case CSABuildingType.SemiDetached : typeFactor = 0.85
                Case Else : typeFactor = 0.7
            End Select
            Return baseAch * exposureFactor * storeyFactor * typeFactor
        End Function

        ''' <summary>
        ''' Sensible loss of the air leaking into a house of <paramref name="area"/> of conditioned
        ''' floor (volume = area × <see cref="AssumedCeilingHeight"/>) at the design air change rate.
        ''' </summary>
        Public Shared Function InfiltrationLoss(area As Measure(Of UnitArea), category As CSABuildingCategory, exposure As CSAExposureCategory, storeys As CSAStoreyCategory, buildingType As CSABuildingType, deltaT As Measure(Of UnitTemperatureDiff)) As Measure(Of UnitPower)
            Dim volumeM3 As Double = area.ConvertTo(UnitArea.Meters2) * AssumedCeilingHeight.ConvertTo(UnitLength.Meters)
            Dim flow = HeatTransfer.AirChangeFlow((volumeM3 * 1000.0) * UnitVolume.Liters, DesignAirChanges(category, exposure, storeys, buildingType))
            Return HeatTransfer.AirSensible(flow, deltaT)
        End Function

        ''' <summary>
        ''' Loss of mechanically supplied outdoor air through a heat recovery ventilator: the air's
        ''' sensible heat times (1 − sensible efficiency). The efficiency is a fraction, or a percent where above 1.
        ''' </summary>
        Public Shared Function MechanicalHeatLoss(flow As Measure(Of UnitVolumetricFlowRate), deltaT As Measure(Of UnitTemperatureDiff), sensibleEfficiency As Double) As Measure(Of UnitPower)
            If flow Is Nothing Then Return UnitPower.Zero
            Dim eff As Double = If(sensibleEfficiency > 1.0, sensibleEfficiency / 100.0, sensibleEfficiency)
            If eff < 0 OrElse eff > 1 Then Throw New ArgumentOutOfRangeException(NameOf(sensibleEfficiency), "Efficiency must lie between 0 and 100 percent.")
            Return HeatTransfer.AirSensible(flow, deltaT) * (1.0 - eff)
        End Function
    End Class
End Namespace

Namespace Belderio.HeatLoss.CSA
    ''' <summary>The CSA F280-M90 air leakage inputs of a house.</summary>
    <Serializable()>
    Public Class CSAInfiltrationSettings
        ''' <summary>Envelope tightness.</summary>
        Public Property BuildingCategory As CSABuildingCategory = CSABuildingCategory.Average
        ''' <summary>Wind exposure of the site.</summary>
        Public Property ExposureCategory As CSAExposureCategory = CSAExposureCategory.Normal
        ''' <summary>Storeys above grade.</summary>
        Public Property StoreyCategory As CSAStoreyCategory = CSAStoreyCategory.One
        ''' <summary>Detached, semi-detached or row.</summary>
        Public Property BuildingType As CSABuildingType = CSABuildingType.Detached

        ''' <summary>A copy.</summary>
        Public Function Clone() As CSAInfiltrationSettings
            Return DirectCast(MemberwiseClone(), CSAInfiltrationSettings)
        End Function
    End Class
End Namespace
