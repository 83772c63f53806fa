Imports System.Collections.ObjectModel
Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' A manifold model of the catalogue: its settings, how many circuits it takes and the most
    ''' flow it passes.
    ''' </summary>
    Public Class ManifoldType

        ''' <summary>The model's settings.</summary>
        Public Property ManifoldSettings As New ManifoldSettings

        ''' <summary>ID (the settings' TypeID).</summary>
        Public ReadOnly Property ID As String
            Get
                Return ManifoldSettings.TypeID
            End Get
        End Property

        ''' <summary>Most circuits (loops) the model takes.</summary>
        Public Property MaxLoops As Integer

        ''' <summary>Most flow through the model.</summary>
        Public Property MaxFlowrate As Measure(Of UnitVolumetricFlowRate)

        ''' <summary>True for snow melt manifolds.</summary>
        Public Property IsSnowMelt As Boolean

        ''' <summary>True for the default model of its kind.</summary>
        Public Property IsDefault As Boolean

        ''' <summary>The connection of the supply and return ports (Nothing when unknown).</summary>
        Public Property InletConnection As SupplyReturn.FittingConnection

        ''' <summary>The type name.</summary>
        Public Overrides Function ToString() As String
            Return ManifoldSettings.TypeName
        End Function

    End Class

    ''' <summary>
    ''' Manifold types keyed by ID.
    ''' </summary>
    Public Class ManifoldTypeCollection
        Inherits KeyedCollection(Of String, ManifoldType)

        Protected Overrides Function GetKeyForItem(ByVal item As ManifoldType) As String
            Return item.ID
        End Function

    End Class

    ''' <summary>
    ''' Recommended circuit lengths for a tube in a panel.
    ''' </summary>
    Public Class CircuitLengthLimits

        ''' <summary>The lengths.</summary>
        Public Sub New(ByVal targetLength As Measure(Of UnitLength), ByVal maxLength As Measure(Of UnitLength))
            Me.TargetLength = targetLength
            Me.MaxLength = maxLength
        End Sub

        ''' <summary>Length to lay circuits out to.</summary>
        Public ReadOnly Property TargetLength As Measure(Of UnitLength)

        ''' <summary>Longest circuit before a warning.</summary>
        Public ReadOnly Property MaxLength As Measure(Of UnitLength)

    End Class

    ''' <summary>
    ''' How tubes are fixed in a panel (stapled, clipped, in a slab ...), with the tube types and
    ''' spacings it allows.
    ''' </summary>
    Public Class AttachmentMethod

        ''' <summary>ID.</summary>
        Public Property ID As String = String.Empty

        ''' <summary>Name.</summary>
        Public Property Name As String = String.Empty

        ''' <summary>Hottest water the method allows.</summary>
        Public Property MaxWaterTemperature As Measure(Of UnitTemperature)

        ''' <summary>Tube types that can be fixed this way.</summary>
        Public Property CompatibleTubeTypes As New TubeTypeCollection

        ''' <summary>The tube type offered first.</summary>
        Public ReadOnly Property DefaultTubeType As TubeType
            Get
                Return If(CompatibleTubeTypes.Count = 0, Nothing, CompatibleTubeTypes(0))
            End Get
        End Property

        ''' <summary>ID of the tube type offered first on commercial projects (empty: the same as residential).</summary>
        Public Property CommercialDefaultTubeTypeID As String = String.Empty

        ''' <summary>Smallest tube spacing.</summary>
        Public Property MinSpacing As Measure(Of UnitLength) = 2 * UnitLength.Inches

        ''' <summary>Largest tube spacing.</summary>
        Public Property MaxSpacing As Measure(Of UnitLength) = 24 * UnitLength.Inches

        ''' <summary>True when choosing this method resets the panel's spacing to the structure's.</summary>
        Public Property ForceSpacingResetOnSelection As Boolean

        ''' <summary>Fasteners that hold the tubes, the default first.</summary>
        Public Property Fasteners As New GenericMaterials.Radiant.Components.FastenerFamilyCollection

        ''' <summary>Heat transfer plates the method can use.</summary>
        Public Property HeatTransferPlateOptions As New HeatTransferPlateCollection

        ''' <summary>Spacings in millimetres between MinSpacing and MaxSpacing.</summary>
        Public ReadOnly Property SISpacingInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return New MeasureInputTemplate(Of UnitLength)(UnitLength.mm, "0", MinSpacing, MaxSpacing)
            End Get
        End Property

        ''' <summary>Spacings in inches between MinSpacing and MaxSpacing.</summary>
        Public ReadOnly Property IMPSpacingInputTemplate As MeasureInputTemplate(Of UnitLength)
            Get
                Return New MeasureInputTemplate(Of UnitLength)(UnitLength.Inches, "0.#", MinSpacing, MaxSpacing)
            End Get
        End Property

        ''' <summary>The spacing template of the unit system.</summary>
        Public Function GetCurrentSpacingInputTemplate(ByVal unitSystem As UnitSystem) As MeasureInputTemplate(Of UnitLength)
            Return If(unitSystem = UnitSystem.Imperial, IMPSpacingInputTemplate, SISpacingInputTemplate)
        End Function

        ''' <summary>True when the spacing lies between MinSpacing and MaxSpacing.</summary>
        Public Function IsSpacingValid(ByVal spacing As Measure(Of UnitLength)) As Boolean
            If spacing Is Nothing Then Return False
            Return spacing >= MinSpacing * 0.999999 AndAlso spacing <= MaxSpacing * 1.000001
        End Function

        ''' <summary>The tube type offered first for the kind of project.</summary>
        Public Function GetDefaultTubeType(ByVal category As ProjectCategoryEnum) As TubeType
            If category = ProjectCategoryEnum.Commercial AndAlso CompatibleTubeTypes.Contains(CommercialDefaultTubeTypeID) Then Return CompatibleTubeTypes(CommercialDefaultTubeTypeID)
            Return DefaultTubeType
        End Function

        ''' <summary>True when the tube type can be fixed this way.</summary>
        Public Function IsCompatibleTubeType(ByVal tubeType As TubeType) As Boolean
            Return tubeType IsNot Nothing AndAlso CompatibleTubeTypes.Contains(tubeType.ID)
        End Function

        ''' <summary>The name.</summary>
        Public Overrides Function ToString() As String
            Return Name
        End Function

    End Class

    ''' <summary>
    ''' Attachment methods keyed by ID.
    ''' </summary>
    Public Class AttachmentMethodCollection
        Inherits KeyedCollection(Of String, AttachmentMethod)

        Protected Overrides Function GetKeyForItem(ByVal item As AttachmentMethod) As String
            Return item.ID
        End Function

    End Class

End Namespace
