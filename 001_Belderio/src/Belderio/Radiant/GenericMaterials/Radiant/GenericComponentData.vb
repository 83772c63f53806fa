Imports System.Collections.ObjectModel
Imports Belderio.Quotation
Imports Belderio.Radiant.GenericMaterials.Radiant.Components
Imports Belderio.Radiant.GenericMaterials.SupplyReturn

Namespace Belderio.Radiant.GenericMaterials.Radiant.Components

    ''' <summary>
    ''' Components of one kind, in catalogue order.
    ''' </summary>
    Public Class GenericComponentCollection(Of T As Component)
        Inherits Collection(Of T)
    End Class

    ''' <summary>
    ''' A zone actuator that opens a manifold circuit.
    ''' </summary>
    <Serializable()>
    Public Class ActuatorComponent
        Inherits Component
    End Class

    ''' <summary>
    ''' A manifold sold for a manifold type with up to MaxNumCircuits ports (1000 for a header
    ''' made to any port count).
    ''' </summary>
    <Serializable()>
    Public Class GenericManifoldComponent
        Inherits Component

        ''' <summary>The manifold type the part is.</summary>
        Public Property ManifoldTypeID As String = String.Empty

        ''' <summary>Ports of the part.</summary>
        Public Property MaxNumCircuits As Integer

    End Class

    ''' <summary>
    ''' Manifold parts.
    ''' </summary>
    Public Class GenericManifoldComponentCollection
        Inherits GenericComponentCollection(Of GenericManifoldComponent)

        ''' <summary>The parts of the manifold type.</summary>
        Public Function Query(ByVal manifoldTypeID As String) As GenericManifoldComponentCollection
            Dim result As New GenericManifoldComponentCollection
            For Each m As GenericManifoldComponent In Me
                If m.ManifoldTypeID = manifoldTypeID Then result.Add(m)
            Next
            Return result
        End Function

        ''' <summary>The part with the fewest ports that serves portCount circuits, or Nothing.</summary>
        Public Function SelectOnPortCount(ByVal portCount As String) As GenericManifoldComponent
            Dim n As Integer = CInt(portCount)
            Return Me.Where(Function(m) m.MaxNumCircuits >= n).OrderBy(Function(m) m.MaxNumCircuits).FirstOrDefault()
        End Function

    End Class

    ''' <summary>
    ''' Fitting parts.
    ''' </summary>
    Public Class FittingComponentCollection
        Inherits GenericComponentCollection(Of FittingComponent)

        ''' <summary>The parts with an end that fits the tube.</summary>
        Public Function Query(ByVal tubeType As TubeType) As FittingComponentCollection
            Dim result As New FittingComponentCollection
            For Each f As FittingComponent In Me
                If tubeType.Connections.Contains(f.ConnectionA) OrElse tubeType.Connections.Contains(f.ConnectionB) Then result.Add(f)
            Next
            Return result
        End Function

    End Class

End Namespace

Namespace Belderio.Radiant.GenericMaterials.Radiant

    ''' <summary>
    ''' The parts of the generic catalogue by kind: manifolds, actuators and the fittings of the
    ''' radiant tubing, besides the tubing and folders every catalogue has.
    ''' </summary>
    Public Class GenericComponenData
        Inherits ComponentsData

        ''' <summary>Manifold parts.</summary>
        Public ReadOnly Property Manifolds As New GenericManifoldComponentCollection

        ''' <summary>Zone actuators.</summary>
        Public ReadOnly Property Actuators As New GenericComponentCollection(Of ActuatorComponent)

        ''' <summary>Fittings of the radiant tubing (repair couplings).</summary>
        Public ReadOnly Property Fittings As New FittingComponentCollection

    End Class

End Namespace

Namespace Belderio.Radiant.GenericMaterials.Materials.Constants

    ''' <summary>
    ''' Parts the generic materials list adds by name.
    ''' </summary>
    Public NotInheritable Class Parts

        Private Sub New()
        End Sub

        ''' <summary>The circulator of a manifold with a circulator.</summary>
        Public Shared ReadOnly Property _CIRCULATOR As Component
            Get
                Return LoopCADData.Instance.ComponentsData.Components("CIRCULATOR")
            End Get
        End Property

        ''' <summary>The zone control box of a floor plan.</summary>
        Public Shared ReadOnly Property _ZONECONTROLBOX As Component
            Get
                Return LoopCADData.Instance.ComponentsData.Components("ZONECONTROLBOX")
            End Get
        End Property

    End Class

End Namespace
