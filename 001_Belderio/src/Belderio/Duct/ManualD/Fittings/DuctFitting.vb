Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.Duct.ManualD.Fittings

    ''' <summary>
    ''' The place in a duct system a fitting is used.
    ''' </summary>
    Public Enum DuctFittingGroup
        <Description("Elbow")> Elbow = 0
        <Description("Boot")> Boot = 1
        <Description("Takeoff")> Takeoff = 2
        <Description("Air handler connection")> AirHandler = 3
        <Description("Branch")> Branch = 4
    End Enum

    ''' <summary>
    ''' A duct fitting and its dynamic loss coefficient C (the loss in velocity pressures). Its
    ''' equivalent length, the straight duct of the same loss, is L = C D / f for a duct of
    ''' diameter D and Darcy friction factor f.
    ''' </summary>
    Public Class DuctFitting

#Region "Fields"
        Private ReadOnly m_FittingNumber As String
        Private ReadOnly m_Description As String
        Private ReadOnly m_Group As DuctFittingGroup
        Private ReadOnly m_Shape As DuctShape
        Private ReadOnly m_FlowType As DuctFlowType?
        Private ReadOnly m_LossCoefficient As Double
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A fitting by number, for the group and shape, used in supply and return ducts or only
        ''' in the flow type given, with its loss coefficient.
        ''' </summary>
        Public Sub New(ByVal fittingNumber As String, ByVal description As String, ByVal group As DuctFittingGroup, ByVal shape As DuctShape, ByVal flowType As DuctFlowType?, ByVal lossCoefficient As Double)
            m_FittingNumber = fittingNumber
            m_Description = description
            m_Group = group
            m_Shape = shape
            m_FlowType = flowType
            m_LossCoefficient = lossCoefficient
        End Sub
#End Region

#Region "Properties"
        ''' <summary>The fitting's number, which designs refer to it by.</summary>
        Public ReadOnly Property FittingNumber As String
            Get
                Return m_FittingNumber
            End Get
        End Property

        ''' <summary>What the fitting is.</summary>
        Public ReadOnly Property Description As String
            Get
                Return m_Description
            End Get
        End Property

        ''' <summary>Where the fitting is used.</summary>
        Public ReadOnly Property Group As DuctFittingGroup
            Get
                Return m_Group
            End Get
        End Property

        ''' <summary>The duct shape the fitting is made for.</summary>
        Public ReadOnly Property Shape As DuctShape
            Get
                Return m_Shape
            End Get
        End Property

        ''' <summary>The loss coefficient C.</summary>
        Public ReadOnly Property LossCoefficient As Double
            Get
                Return m_LossCoefficient
            End Get
        End Property

        ''' <summary>The fitting number and description, as listed.</summary>
        Public ReadOnly Property Text As String
            Get
                Return m_FittingNumber & " - " & m_Description
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' True when the fitting is used in ducts of the flow type. A return fitting also serves
        ''' exhaust ducts: both draw the air toward the fan.
        ''' </summary>
        Public Function AppliesTo(ByVal flowType As DuctFlowType) As Boolean
            Return Not m_FlowType.HasValue OrElse m_FlowType.Value = flowType OrElse (m_FlowType.Value = DuctFlowType.Return AndAlso flowType = DuctFlowType.Exhaust)
        End Function

        ''' <summary>
        ''' The equivalent length C D / f in a round duct of the diameter carrying the flow; zero
        ''' with no flow.
        ''' </summary>
        Public Function EquivalentLength(ByVal flow As Measure(Of UnitVolumetricFlowRate), ByVal diameter As Measure(Of UnitLength)) As Measure(Of UnitLength)
            Dim f = AirDuctCalculator.FrictionFactor(flow, diameter)
            If f <= 0 Then Return Measure(Of UnitLength).Zero
            Return New Measure(Of UnitLength)(m_LossCoefficient * diameter.ConvertTo(UnitLength.Meters) / f, UnitLength.Meters)
        End Function

        ''' <summary>The listed text.</summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Duct fittings by number. <see cref="Standard"/> holds the common fittings with typical
    ''' loss coefficients for sheet metal duct.
    ''' </summary>
    Public Class DuctFittingCollection
        Inherits ObjectModel.KeyedCollection(Of String, DuctFitting)

        Private Shared s_Standard As DuctFittingCollection

        ''' <summary>
        ''' An empty collection, numbers compared ignoring case.
        ''' </summary>
        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Protected Overrides Function GetKeyForItem(ByVal item As DuctFitting) As String
            Return item.FittingNumber
        End Function

        ''' <summary>
        ''' The fittings of the shape used in ducts of the flow type, in number order.
        ''' </summary>
        Public Function Filter(ByVal flowType As DuctFlowType, ByVal shape As DuctShape) As DuctFittingCollection
            Dim result As New DuctFittingCollection
            For Each f In Me.OrderBy(Function(x) x.FittingNumber, StringComparer.Ordinal)
                If f.Shape = shape AndAlso f.AppliesTo(flowType) Then result.Add(f)
            Next
            Return result
        End Function

        ''' <summary>
        ''' The fitting with the number, or Nothing.
        ''' </summary>
        Public Function Find(ByVal fittingNumber As String) As DuctFitting
            If String.IsNullOrEmpty(fittingNumber) OrElse Not Contains(fittingNumber) Then Return Nothing
            Return Me(fittingNumber)
        End Function

        ''' <summary>
        ''' The common round and rectangular fittings.
        ''' </summary>
        Public Shared ReadOnly Property Standard As DuctFittingCollection
            Get
                If s_Standard Is Nothing Then
                    Dim c As New DuctFittingCollection
                    c.Add(New DuctFitting("R-AH1", "Round connection at air handler plenum", DuctFittingGroup.AirHandler, DuctShape.Round, DuctFlowType.Supply, 0.5))
                    c.Add(New DuctFitting("R-AH2", "Round connection at return plenum", DuctFittingGroup.AirHandler, DuctShape.Round, DuctFlowType.Return, 1.0))
                    c.Add(New DuctFitting("R-BR1", "Round 45° wye branch", DuctFittingGroup.Branch, DuctShape.Round, Nothing, 0.4))
                    c.Add(New DuctFitting("R-BT1", "Register boot, round to rectangular", DuctFittingGroup.Boot, DuctShape.Round, Nothing, 0.8))
                    c.Add(New DuctFitting("R-EL1", "Smooth 90° elbow, r/D 1.5", DuctFittingGroup.Elbow, DuctShape.Round, Nothing, 0.15))
                    c.Add(New DuctFitting("R-EL2", "5-gore 90° elbow, r/D 1.5", DuctFittingGroup.Elbow, DuctShape.Round, Nothing, 0.24))
                    c.Add(New DuctFitting("R-EL3", "3-gore 90° elbow, r/D 1.5", DuctFittingGroup.Elbow, DuctShape.Round, Nothing, 0.42))
                    c.Add(New DuctFitting("R-TO1", "Round straight tap takeoff", DuctFittingGroup.Takeoff, DuctShape.Round, Nothing, 1.0))
                    c.Add(New DuctFitting("R-TO2", "Round 45° entry takeoff", DuctFittingGroup.Takeoff, DuctShape.Round, Nothing, 0.5))
                    c.Add(New DuctFitting("S-AH1", "Rectangular connection at air handler plenum", DuctFittingGroup.AirHandler, DuctShape.Rectangular, DuctFlowType.Supply, 0.5))
                    c.Add(New DuctFitting("S-AH2", "Rectangular connection at return plenum", DuctFittingGroup.AirHandler, DuctShape.Rectangular, DuctFlowType.Return, 1.0))
                    c.Add(New DuctFitting("S-BR1", "Rectangular 45° branch", DuctFittingGroup.Branch, DuctShape.Rectangular, Nothing, 0.4))
                    c.Add(New DuctFitting("S-BT1", "Rectangular register boot", DuctFittingGroup.Boot, DuctShape.Rectangular, Nothing, 0.8))
                    c.Add(New DuctFitting("S-EL1", "Mitered 90° elbow with turning vanes", DuctFittingGroup.Elbow, DuctShape.Rectangular, Nothing, 0.25))
                    c.Add(New DuctFitting("S-EL2", "Smooth radius 90° elbow, r/W 1.0", DuctFittingGroup.Elbow, DuctShape.Rectangular, Nothing, 0.2))
                    c.Add(New DuctFitting("S-EL3", "Mitered 90° elbow without vanes", DuctFittingGroup.Elbow, DuctShape.Rectangular, Nothing, 1.2))
                    c.Add(New DuctFitting("S-TO1", "Rectangular straight takeoff", DuctFittingGroup.Takeoff, DuctShape.Rectangular, Nothing, 1.0))
                    c.Add(New DuctFitting("S-TO2", "Rectangular 45° entry takeoff", DuctFittingGroup.Takeoff, DuctShape.Rectangular, Nothing, 0.5))
                    s_Standard = c
                End If
                Return s_Standard
            End Get
        End Property

    End Class

End Namespace
