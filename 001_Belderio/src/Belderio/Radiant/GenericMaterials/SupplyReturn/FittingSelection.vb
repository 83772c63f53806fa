Imports System.Collections.ObjectModel
Imports Belderio.Quotation
Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials.SupplyReturn

    ''' <summary>
    ''' A part that joins supply or return tubing to a manifold: its two connections, its family
    ''' and its resistance coefficient K.
    ''' </summary>
    <Serializable()>
    Public Class FittingComponent
        Inherits Component

        ''' <summary>ID of the selection that adds no fitting.</summary>
        Public Const _DoNotAddFittingID As String = "ID_DoNotAddFitting"

        ''' <summary>ID of the selection where the tube joins the manifold without a fitting.</summary>
        Public Const _DirectConnectionFittingID As String = "ID_DirectConnection"

        ''' <summary>The connection of one end.</summary>
        Public Property ConnectionA As String = String.Empty

        ''' <summary>The connection of the other end.</summary>
        Public Property ConnectionB As String = String.Empty

        ''' <summary>The fitting family (empty for parts of every family, such as bushings).</summary>
        Public Property FittingFamilyID As String = String.Empty

        ''' <summary>Resistance coefficient K, referred to the velocity in the tube.</summary>
        Public Property KFactor As Double

        ''' <summary>The connection at the other end from connectionID, or Nothing when neither end takes it.</summary>
        Public Function OtherEnd(ByVal connectionID As String) As String
            If ConnectionA = connectionID Then Return ConnectionB
            If ConnectionB = connectionID Then Return ConnectionA
            Return Nothing
        End Function

    End Class

    ''' <summary>
    ''' A way to join a supply or return tube to a manifold: the parts, in order from the tube.
    ''' </summary>
    Public Interface IFittingSelection

        ''' <summary>Identifier.</summary>
        ReadOnly Property ID As String

        ''' <summary>IDs of the parts.</summary>
        ReadOnly Property ComponentIDs As List(Of String)

        ''' <summary>IDs of parts the user added.</summary>
        ReadOnly Property CustomComponents As List(Of String)

        ''' <summary>The fitting family of the selection.</summary>
        ReadOnly Property FittingFamilyID As String

        ''' <summary>The parts' descriptions with their part numbers.</summary>
        ReadOnly Property DescriptionWithPartNums As String

        ''' <summary>Pressure lost through the parts at the flow.</summary>
        Function HeadLoss(ByVal flowRate As Measure(Of UnitVolumetricFlowRate), ByVal temperature As Measure(Of UnitTemperature), ByVal fluid As Fluid) As Measure(Of UnitPressure)

    End Interface

    ''' <summary>
    ''' Fitting selections keyed by ID, in the order they are offered.
    ''' </summary>
    Public Class IFittingSelectionCollection
        Inherits KeyedCollection(Of String, IFittingSelection)

        Protected Overrides Function GetKeyForItem(ByVal item As IFittingSelection) As String
            Return item.ID
        End Function

    End Class

    ''' <summary>
    ''' The parts that join a tube type to a manifold. Its head loss is the sum of the parts'
    ''' resistance coefficients times the velocity head in the tube: ΔP = ΣK ρ v² / 2.
    ''' </summary>
    Public Class FittingSelection
        Implements IFittingSelection

        Private ReadOnly m_Components As New List(Of FittingComponent)
        Private ReadOnly m_TubeType As TubeType
        Private ReadOnly m_ID As String
        Private ReadOnly m_FittingFamilyID As String

        ''' <summary>
        ''' The parts joining tubeType to the manifold, of the family; a selection with no parts is
        ''' the direct connection.
        ''' </summary>
        Public Sub New(ByVal tubeType As TubeType, ByVal fittingFamilyID As String, ByVal components As IEnumerable(Of FittingComponent))
            m_TubeType = tubeType
            m_FittingFamilyID = fittingFamilyID
            m_Components.AddRange(components)
            m_ID = If(m_Components.Count = 0, FittingComponent._DirectConnectionFittingID, String.Join("+", m_Components.Select(Function(c) c.ID)))
        End Sub

        Public ReadOnly Property ID As String Implements IFittingSelection.ID
            Get
                Return m_ID
            End Get
        End Property

        Public ReadOnly Property ComponentIDs As List(Of String) Implements IFittingSelection.ComponentIDs
            Get
                Return m_Components.Select(Function(c) c.ID).ToList()
            End Get
        End Property

        Public ReadOnly Property CustomComponents As New List(Of String) Implements IFittingSelection.CustomComponents

        Public ReadOnly Property FittingFamilyID As String Implements IFittingSelection.FittingFamilyID
            Get
                Return m_FittingFamilyID
            End Get
        End Property

        ''' <summary>The parts, in order from the tube.</summary>
        Public ReadOnly Property Components As IList(Of FittingComponent)
            Get
                Return m_Components.AsReadOnly()
            End Get
        End Property

        Public ReadOnly Property DescriptionWithPartNums As String Implements IFittingSelection.DescriptionWithPartNums
            Get
                If m_Components.Count = 0 Then Return "Direct connection"
                Return String.Join(" + ", m_Components.Select(Function(c) c.Description & " (" & c.PartNumber & ")"))
            End Get
        End Property

        ''' <summary>Sum of the parts' resistance coefficients.</summary>
        Public ReadOnly Property TotalKFactor As Double
            Get
                Return m_Components.Sum(Function(c) c.KFactor)
            End Get
        End Property

        ''' <summary>
        ''' ΣK ρ v² / 2, with v the mean velocity of the flow in the tube and ρ the fluid's density
        ''' at the temperature.
        ''' </summary>
        Public Function HeadLoss(ByVal flowRate As Measure(Of UnitVolumetricFlowRate), ByVal temperature As Measure(Of UnitTemperature), ByVal fluid As Fluid) As Measure(Of UnitPressure) Implements IFittingSelection.HeadLoss
            Dim k As Double = TotalKFactor
            If k = 0 OrElse flowRate Is Nothing Then Return UnitPressure.Zero
            Dim v As Double = m_TubeType.AverageVelocity(flowRate).ConvertTo(UnitVelocity.Meters_Per_Second)
            Dim rho As Double = fluid.Density(temperature).ConvertTo(UnitDensity.Kg_meter3)
            Return New Measure(Of UnitPressure)(k * rho * v * v / 2 / 1000.0, UnitPressure.kPa)
        End Function

        ''' <summary>The description.</summary>
        Public Overrides Function ToString() As String
            Return DescriptionWithPartNums
        End Function

    End Class

End Namespace
