Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ.DuctLoads
    ''' <summary>Where the ducts of an attic system run.</summary>
    Public Enum DuctLocation
        <Description("Not defined")> NotDefined = 0
        <Description("Conditioned space")> ConditionedSpace = 1
        <Description("Attic")> Attic = 2
        <Description("On the roof")> OnRoof = 3
        <Description("Below grade")> BelowGrade = 4
    End Enum

    ''' <summary>Where supply outlets and return grilles sit.</summary>
    Public Enum VentConfiguration
        <Description("High supply, high return")> HighSupplyHighReturn = 0
        <Description("High supply, low return")> HighSupplyLowReturn = 1
        <Description("Low supply, high return")> LowSupplyHighReturn = 2
        <Description("Low supply, low return")> LowSupplyLowReturn = 3
    End Enum

    ''' <summary>Position of the supply outlets.</summary>
    Public Enum SupplyVentLocation
        <Description("Ceiling")> Ceiling = 0
        <Description("High wall")> HighWall = 1
        <Description("Low wall")> LowWall = 2
        <Description("Floor")> Floor = 3
    End Enum

    ''' <summary>Position of the return grilles.</summary>
    Public Enum ReturnVentLocation
        <Description("Ceiling")> Ceiling = 0
        <Description("High wall")> HighWall = 1
        <Description("Low wall")> LowWall = 2
        <Description("Floor")> Floor = 3
    End Enum

    ''' <summary>Levels a duct system serves.</summary>
    Public Enum JFloorplanScenario
        <Description("One level")> OneLevel = 0
        <Description("Two levels, the primary below")> TwoLevelsPrimaryBelow = 1
        <Description("Two levels, the primary above")> TwoLevelsPrimaryAbove = 2
    End Enum

    ''' <summary>
    ''' Duct air tightness: the shares of the system air leaking from the supply and into the return.
    ''' </summary>
    Public Class JDuctLeakage
        Private ReadOnly m_ID As String
        Private ReadOnly m_Text As String
        Private ReadOnly m_Supply As Double
        Private ReadOnly m_Return As Double

        Public Sub New(id As String, text As String, supplyFraction As Double, returnFraction As Double)
            m_ID = id
            m_Text = text
            m_Supply = supplyFraction
            m_Return = returnFraction
        End Sub

        ''' <summary>Key.</summary>
        Public ReadOnly Property ID As String
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>Description.</summary>
        Public ReadOnly Property Text As String
            Get
                Return m_Text
            End Get
        End Property

        ''' <summary>Share of the supply air leaking out.</summary>
        Public ReadOnly Property SupplyFraction As Double
            Get
                Return m_Supply
            End Get
        End Property

        ''' <summary>Share of the return air leaking in.</summary>
        Public ReadOnly Property ReturnFraction As Double
            Get
                Return m_Return
            End Get
        End Property

        ''' <summary>The leakage classes offered.</summary>
        Public Shared Function LeakageCollection() As List(Of JDuctLeakage)
            Return New List(Of JDuctLeakage) From {
                New JDuctLeakage("TIGHT", "Tested tight (3 % supply, 3 % return)", 0.03, 0.03),
                New JDuctLeakage("SEALED", "Sealed (6 % supply, 6 % return)", 0.06, 0.06),
                New JDuctLeakage("AVERAGE", "Average (11 % supply, 9 % return)", 0.11, 0.09),
                New JDuctLeakage("LEAKY", "Leaky (20 % supply, 15 % return)", 0.2, 0.15)}
        End Function

        Public Overrides Function ToString() As String
            Return m_Text
        End Function
    End Class

    ''' <summary>
    ''' An attic or roof construction ducts run in: how much hotter than outdoors the space gets at
    ''' the summer design hour.
    ''' </summary>
    Public Class JDuctAtticConstruction
        Private ReadOnly m_Code As String
        Private ReadOnly m_Description As String
        Private ReadOnly m_SummerTempRise As Double

        Public Sub New(code As String, description As String, summerTempRiseF As Double)
            m_Code = code
            m_Description = description
            m_SummerTempRise = summerTempRiseF
        End Sub

        ''' <summary>Key.</summary>
        Public ReadOnly Property Code As String
            Get
                Return m_Code
            End Get
        End Property

        ''' <summary>Description.</summary>
        Public ReadOnly Property Description As String
            Get
                Return m_Description
            End Get
        End Property

        ''' <summary>Rise over the outdoor temperature at the summer design hour, °F.</summary>
        Public ReadOnly Property SummerTempRise As Double
            Get
                Return m_SummerTempRise
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return m_Description
        End Function
    End Class

    ''' <summary>The attic and roof constructions offered.</summary>
    Public NotInheritable Class JDuctAtticConstructions
        Private Sub New()
        End Sub

        ''' <summary>Attics ducts run in.</summary>
        Public Shared ReadOnly Property AtticDuctConstructionList As List(Of JDuctAtticConstruction)
            Get
                Return New List(Of JDuctAtticConstruction) From {
                    New JDuctAtticConstruction("A1", "Vented attic, dark roof", 30),
                    New JDuctAtticConstruction("A2", "Vented attic, light roof", 20),
                    New JDuctAtticConstruction("A3", "Vented attic, radiant barrier", 15),
                    New JDuctAtticConstruction("A4", "Encapsulated attic", 5)}
            End Get
        End Property

        ''' <summary>Ducts on the roof.</summary>
        Public Shared ReadOnly Property DuctOnRoofConstructionList As List(Of JDuctAtticConstruction)
            Get
                Return New List(Of JDuctAtticConstruction) From {
                    New JDuctAtticConstruction("R1", "Ducts on a dark roof", 40),
                    New JDuctAtticConstruction("R2", "Ducts on a light roof", 25)}
            End Get
        End Property
    End Class

    ''' <summary>Percent of the duct run in each kind of space (the rest in conditioned space).</summary>
    Public Class JDuctPercents
        ''' <summary>Percent in the attic (or on the roof).</summary>
        Public Property AtticPercent As Double
        ''' <summary>Percent in an open (vented) crawl space.</summary>
        Public Property OpenCrawlPercent As Double
        ''' <summary>Percent in a closed crawl space.</summary>
        Public Property ClosedCrawlPercent As Double
        ''' <summary>Percent in an unconditioned basement or closed crawl below it.</summary>
        Public Property BasementClosedCrawlPercent As Double
        ''' <summary>Percent under the slab.</summary>
        Public Property SupplyUnderSlabPercent As Double
        ''' <summary>Percent in conditioned space.</summary>
        Public Property ConditionedPercent As Double = 100

        ''' <summary>A copy.</summary>
        Public Function Clone() As JDuctPercents
            Return DirectCast(MemberwiseClone(), JDuctPercents)
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("Attic {0}%, open crawl {1}%, closed crawl {2}%, basement {3}%, under slab {4}%, conditioned {5}%",
                                 AtticPercent, OpenCrawlPercent, ClosedCrawlPercent, BasementClosedCrawlPercent, SupplyUnderSlabPercent, ConditionedPercent)
        End Function
    End Class

    ''' <summary>A duct system's settings: where the ducts run, their insulation and tightness.</summary>
    Public Class JDuctLossSettings
        ''' <summary>Default settings (shared; copy before changing).</summary>
        Public Shared ReadOnly Property Defaults As JDuctLossSettings
            Get
                Return New JDuctLossSettings
            End Get
        End Property

        ''' <summary>Name a new system starts from.</summary>
        Public Property SystemName As String = "System"
        ''' <summary>Where the supply ducts run.</summary>
        Public Property SupplyDuctPercents As New JDuctPercents
        ''' <summary>Where the return ducts run.</summary>
        Public Property ReturnDuctPercents As New JDuctPercents
        ''' <summary>Insulation of the ducts.</summary>
        Public Property DuctInsulation As Measure(Of UnitRValue) = 6.0 * UnitRValue.R
        ''' <summary>Duct tightness.</summary>
        Public Property DuctLeakage As JDuctLeakage = JDuctLeakage.LeakageCollection()(2)
        ''' <summary>The attic (or roof) the attic ducts run in.</summary>
        Public Property AtticConstruction As JDuctAtticConstruction = JDuctAtticConstructions.AtticDuctConstructionList(0)
        ''' <summary>True for a sealed, insulated roof deck attic.</summary>
        Public Property EncapsulatedAttic As Boolean
        ''' <summary>Outlet and grille arrangement.</summary>
        Public Property VentConfig As VentConfiguration
        ''' <summary>Supply outlet position.</summary>
        Public Property SupplyLocation As SupplyVentLocation
        ''' <summary>Return grille position.</summary>
        Public Property ReturnLocation As ReturnVentLocation
        ''' <summary>Supply risers and drops in outside walls.</summary>
        Public Property SupplyRisersDrops As Double
        ''' <summary>Return risers and drops in outside walls.</summary>
        Public Property ReturnRisersDrops As Double
        ''' <summary>Heating supply air temperature.</summary>
        Public Property HeatingDischargeTemp As Measure(Of UnitTemperature) = 120.0 * UnitTemperature.Fahernheit
        ''' <summary>Design return air flow per grille.</summary>
        Public Property TargetReturnCFM As Measure(Of UnitVolumetricFlowRate) = 200 * UnitVolumetricFlowRate.CFM
        ''' <summary>True to use <see cref="SupplyArea"/> instead of 27 % of the floor served.</summary>
        Public Property IsSupplyAreaOverridden As Boolean
        ''' <summary>Supply duct surface area entered.</summary>
        Public Property SupplyArea As Measure(Of UnitArea) = UnitArea.Zero
        ''' <summary>True to use <see cref="ReturnArea"/> instead of 5 % of the floor served.</summary>
        Public Property IsReturnAreaOverridden As Boolean
        ''' <summary>Return duct surface area entered.</summary>
        Public Property ReturnArea As Measure(Of UnitArea) = UnitArea.Zero

        ''' <summary>A copy with its own percent sets.</summary>
        Public Function Clone() As JDuctLossSettings
            Dim c = DirectCast(MemberwiseClone(), JDuctLossSettings)
            c.SupplyDuctPercents = SupplyDuctPercents.Clone
            c.ReturnDuctPercents = ReturnDuctPercents.Clone
            Return c
        End Function
    End Class

    ''' <summary>A duct system's loss or gain at one condition.</summary>
    Public Class JDuctResults
        ''' <summary>Duct loss as a share of the heating load served.</summary>
        Public Property HeatLossFactor As Double
        ''' <summary>Duct sensible gain as a share of the sensible cooling load served.</summary>
        Public Property SensibleFactor As Double
        ''' <summary>Latent gain of humid air leaking into the return.</summary>
        Public Property LatentGain As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Sensible duct load.</summary>
        Public Property DuctLoad As Measure(Of UnitPower) = UnitPower.Zero
        ''' <summary>Supply duct surface area.</summary>
        Public Property SupplySurfaceArea As Measure(Of UnitArea) = UnitArea.Zero
        ''' <summary>Return duct surface area.</summary>
        Public Property ReturnSurfaceArea As Measure(Of UnitArea) = UnitArea.Zero
        ''' <summary>Supply leakage: the share of the system air leaking from the supply ducts.</summary>
        Public Property Ks As Double
        ''' <summary>Return leakage: the share of the system air drawn into the return ducts.</summary>
        Public Property Kr As Double
        ''' <summary>Supply surface area adjustment: the supply duct area over its default (0.27 × the floor area served).</summary>
        Public Property SAA As Double
        ''' <summary>Latent gain adjustment: the ducts' latent gain over the sensible cooling load served.</summary>
        Public Property LGA As Double
    End Class
End Namespace
