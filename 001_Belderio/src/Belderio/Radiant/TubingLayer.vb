Imports Belderio.HeatLoss
Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' The layer of a radiant panel that holds the tubes: a material of some thickness with the
    ''' tubes at an offset from one of its faces and at a spacing.
    ''' </summary>
    Public Class TubingLayer
        Inherits BuildingLayer

#Region " Types "
        ''' <summary>
        ''' The face the tube offset is measured from: the top (room side) or the bottom.
        ''' </summary>
        Public Enum avTubeOffsetLocation
            fromTop = 0
            fromBottom = 1
            FacingFloorFromRoom = 0
            FacingPanelFromFloor = 1
            ''' <summary>Depth measured to the bottom of the tube (its centre one radius higher).</summary>
            Top = 2
            ''' <summary>Depth measured to the top of the tube (its centre one radius lower).</summary>
            Bottom = 3
        End Enum
#End Region

#Region " Properties "
        ''' <summary>
        ''' The material around the tubes.
        ''' </summary>
        Public Property Material As BuildingMaterial

        ''' <summary>
        ''' Tube spacing (centre to centre).
        ''' </summary>
        Public Property Spacing As Measure(Of UnitLength)

        ''' <summary>
        ''' Distance of the tube centres from the face named by TubeOffSetMode.
        ''' </summary>
        Public Property TubeOffset As Measure(Of UnitLength) = UnitLength.Zero

        ''' <summary>
        ''' The face TubeOffset is measured from.
        ''' </summary>
        Public Property TubeOffSetMode As avTubeOffsetLocation = avTubeOffsetLocation.fromTop

        ''' <summary>
        ''' True when the user may change the thickness.
        ''' </summary>
        Public Property AllowEditThickness As Boolean

        ''' <summary>
        ''' True when the user may change the tube offset.
        ''' </summary>
        Public Property AllowEditTubeOffset As Boolean

        ''' <summary>
        ''' Metal plate that spreads the heat of the tubes (dry systems), or Nothing.
        ''' </summary>
        Public Property HeatTransferPlate As HeatTransferPlate

        ''' <summary>
        ''' Colour the tubes are drawn in.
        ''' </summary>
        Public Property DefaultTubingColor As Color = Color.Red

        ''' <summary>
        ''' Aluminium sheet over the tubes, or Nothing.
        ''' </summary>
        Public Property AluminumLayer As BuildingLayer

        ''' <summary>
        ''' Depth of the tube centres below the top of the layer; setting it sets TubeOffset from the
        ''' face TubeOffSetMode names.
        ''' </summary>
        Public Property TubeDepth As Measure(Of UnitLength)
            Get
                If TubeOffSetMode = avTubeOffsetLocation.fromBottom Then Return Thickness - TubeOffset
                Return TubeOffset
            End Get
            Set(ByVal value As Measure(Of UnitLength))
                If TubeOffSetMode = avTubeOffsetLocation.fromBottom Then TubeOffset = Thickness - value Else TubeOffset = value
            End Set
        End Property

        ''' <summary>
        ''' Thickness over the material's conductivity (zero with no material).
        ''' </summary>
        Public Overrides ReadOnly Property Rv As Measure(Of UnitRValue)
            Get
                If Material Is Nothing Then Return 0.0 * UnitRValue.RSI
                Return Material.RvForThickness(Thickness)
            End Get
        End Property

        ''' <summary>
        ''' Resistance of the material between the tube centres and the top of the layer.
        ''' </summary>
        Public ReadOnly Property RvAboveTubes As Measure(Of UnitRValue)
            Get
                If Material Is Nothing Then Return 0.0 * UnitRValue.RSI
                Return Material.RvForThickness(TubeDepth)
            End Get
        End Property

        ''' <summary>
        ''' Resistance of the material between the tube centres and the bottom of the layer.
        ''' </summary>
        Public ReadOnly Property RvBelowTubes As Measure(Of UnitRValue)
            Get
                If Material Is Nothing Then Return 0.0 * UnitRValue.RSI
                Return Material.RvForThickness(Thickness - TubeDepth)
            End Get
        End Property
#End Region

#Region " Methods "
        ''' <summary>
        ''' True when the layer has heat transfer plates.
        ''' </summary>
        Public Function HasHeatTransferPlates() As Boolean
            Return HeatTransferPlate IsNot Nothing
        End Function

        ''' <summary>
        ''' True when the layer has an aluminium sheet.
        ''' </summary>
        Public Function HasAluminumLayer() As Boolean
            Return AluminumLayer IsNot Nothing
        End Function

        ''' <summary>
        ''' True when other has the same thickness, tube depth, spacing and conductivity.
        ''' </summary>
        Public Function ApproxEqualTo(ByVal other As TubingLayer) As Boolean
            If other Is Nothing Then Return False
            If Not Thickness.ApproxEqualTo(other.Thickness) OrElse Not TubeDepth.ApproxEqualTo(other.TubeDepth) Then Return False
            If (Spacing Is Nothing) <> (other.Spacing Is Nothing) Then Return False
            If Spacing IsNot Nothing AndAlso Not Spacing.ApproxEqualTo(other.Spacing) Then Return False
            If (Material Is Nothing) <> (other.Material Is Nothing) Then Return False
            Return Material Is Nothing OrElse Material.Conductivity.ApproxEqualTo(other.Material.Conductivity)
        End Function

        ''' <summary>
        ''' A copy of the layer and its material.
        ''' </summary>
        Public Overrides Function Clone() As BuildingLayer
            Dim c As TubingLayer = DirectCast(MyBase.Clone(), TubingLayer)
            If Material IsNot Nothing Then c.Material = Material.Clone
            If HeatTransferPlate IsNot Nothing Then c.HeatTransferPlate = HeatTransferPlate.Clone
            If AluminumLayer IsNot Nothing Then c.AluminumLayer = AluminumLayer.Clone
            Return c
        End Function
#End Region

    End Class

    ''' <summary>
    ''' A metal plate under or around the tubes of a dry (prefabricated panel) system.
    ''' </summary>
    Public Class HeatTransferPlate

        ''' <summary>
        ''' Identifier.
        ''' </summary>
        Public Property ID As String = String.Empty

        ''' <summary>
        ''' Plate name.
        ''' </summary>
        Public Property Name As String = String.Empty

        ''' <summary>
        ''' Description shown instead of the dimensions when set.
        ''' </summary>
        Public Property AlternateDescription As String = String.Empty

        ''' <summary>
        ''' Metal thickness.
        ''' </summary>
        Public Property Thickness As Measure(Of UnitLength)

        ''' <summary>
        ''' Plate length along the tube.
        ''' </summary>
        Public Property Length As Measure(Of UnitLength)

        ''' <summary>
        ''' A copy.
        ''' </summary>
        Public Function Clone() As HeatTransferPlate
            Return DirectCast(MemberwiseClone(), HeatTransferPlate)
        End Function

    End Class

    ''' <summary>
    ''' Heat transfer plates keyed by ID.
    ''' </summary>
    Public Class HeatTransferPlateCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, HeatTransferPlate)

        Protected Overrides Function GetKeyForItem(ByVal item As HeatTransferPlate) As String
            Return item.ID
        End Function
    End Class

    ''' <summary>
    ''' The main insulation layer of a panel assembly, seen through its R value: setting the R value
    ''' of a material layer changes its thickness (R = thickness / k), of a simple layer its R.
    ''' </summary>
    Public Class InsulationLayer

        Private ReadOnly m_Layer As BuildingLayer

        ''' <summary>
        ''' The view of layer.
        ''' </summary>
        Public Sub New(ByVal layer As BuildingLayer)
            If layer Is Nothing Then Throw New ArgumentNullException("layer")
            m_Layer = layer
        End Sub

        ''' <summary>
        ''' The layer of the assembly.
        ''' </summary>
        Public ReadOnly Property Layer As BuildingLayer
            Get
                Return m_Layer
            End Get
        End Property

        ''' <summary>
        ''' Thermal resistance of the layer.
        ''' </summary>
        Public Property Rv As Measure(Of UnitRValue)
            Get
                Return m_Layer.Rv
            End Get
            Set(value As Measure(Of UnitRValue))
                If TypeOf m_Layer Is BuildingLayerSimple Then
                    DirectCast(m_Layer, BuildingLayerSimple).SetRv(value)
                ElseIf TypeOf m_Layer Is BuildingLayerMaterial AndAlso DirectCast(m_Layer, BuildingLayerMaterial).Material IsNot Nothing Then
                    Dim k As Double = DirectCast(m_Layer, BuildingLayerMaterial).Material.Conductivity.ConvertTo(UnitThermalConductivity.k_SI)
                    m_Layer.Thickness = (value.ConvertTo(UnitRValue.RSI) * k) * UnitLength.Meters
                Else
                    Throw New InvalidOperationException("The R value of layer '" & m_Layer.Name & "' cannot be set.")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The layer itself.
        ''' </summary>
        Public Shared Widening Operator CType(ByVal insulation As InsulationLayer) As BuildingLayer
            Return If(insulation Is Nothing, Nothing, insulation.m_Layer)
        End Operator

    End Class

End Namespace
