Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Units

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' A circuit of a quick design: not drawn, laid out from a heated panel. Its ManifoldID names
    ''' the quick design manifold (a location ID, or a sub-manifold ID such as "M1.A").
    ''' </summary>
    <Serializable()>
    Public Class QuickCircuit
        Inherits Circuit

#Region "Fields"
        Private m_ManifoldID As String = ""
        Private m_ManifoldLocationID As String = ""
        Private m_CustomManifoldID As String = ""
        Private m_AutoSubManifoldID As String = ""
        Private m_RadiantArea As QuickHeatedPanel
        Private m_Area1 As Measure(Of UnitArea) = UnitArea.Zero
        Private m_Area2 As Measure(Of UnitArea) = UnitArea.Zero
        Private m_Spacing1 As Measure(Of UnitLength)
        Private m_Spacing2 As Measure(Of UnitLength)
        Private m_Flow As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
        Private m_TotalLoad As Measure(Of UnitPower) = UnitPower.Zero
#End Region

#Region "Properties"
        ''' <summary>The quick design manifold the circuit runs from.</summary>
        Public Shadows Property ManifoldID As String
            Get
                Return m_ManifoldID
            End Get
            Set(value As String)
                m_ManifoldID = value
            End Set
        End Property

        ''' <summary>The manifold location of the circuit's panel.</summary>
        Public Property ManifoldLocationID As String
            Get
                Return m_ManifoldLocationID
            End Get
            Set(value As String)
                m_ManifoldLocationID = value
            End Set
        End Property

        ''' <summary>The manifold the user chose for the circuit, or empty.</summary>
        Public Property CustomManifoldID As String
            Get
                Return m_CustomManifoldID
            End Get
            Set(value As String)
                m_CustomManifoldID = If(value, "")
            End Set
        End Property

        ''' <summary>The sub-manifold letter (or number) the automatic assignment gave.</summary>
        Public Property AutoSubManifoldID As String
            Get
                Return m_AutoSubManifoldID
            End Get
            Set(value As String)
                m_AutoSubManifoldID = value
            End Set
        End Property

        ''' <summary>The heated panel the circuit lies in.</summary>
        Public Property RadiantArea As QuickHeatedPanel
            Get
                Return m_RadiantArea
            End Get
            Set(value As QuickHeatedPanel)
                m_RadiantArea = value
            End Set
        End Property

        ''' <summary>The area covered at the first spacing.</summary>
        Public Property Area1 As Measure(Of UnitArea)
            Get
                Return m_Area1
            End Get
            Set(value As Measure(Of UnitArea))
                m_Area1 = If(value, UnitArea.Zero)
            End Set
        End Property

        ''' <summary>The area covered at the second spacing (zero for a single spacing).</summary>
        Public Property Area2 As Measure(Of UnitArea)
            Get
                Return m_Area2
            End Get
            Set(value As Measure(Of UnitArea))
                m_Area2 = If(value, UnitArea.Zero)
            End Set
        End Property

        ''' <summary>The tube spacing over Area1.</summary>
        Public Property Spacing1 As Measure(Of UnitLength)
            Get
                Return m_Spacing1
            End Get
            Set(value As Measure(Of UnitLength))
                m_Spacing1 = value
            End Set
        End Property

        ''' <summary>The tube spacing over Area2.</summary>
        Public Property Spacing2 As Measure(Of UnitLength)
            Get
                Return m_Spacing2
            End Get
            Set(value As Measure(Of UnitLength))
                m_Spacing2 = value
            End Set
        End Property

        ''' <summary>The area the circuit covers: Area1 + Area2.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Return m_Area1 + m_Area2
            End Get
        End Property

        ''' <summary>The tube laid in the panel: each area over its spacing (L = A / s).</summary>
        Public ReadOnly Property TotalLengthInPanel As Measure(Of UnitLength)
            Get
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                If m_Spacing1 IsNot Nothing AndAlso m_Spacing1.RawValue > 0 Then total = total + m_Area1 / m_Spacing1
                If m_Spacing2 IsNot Nothing AndAlso m_Spacing2.RawValue > 0 Then total = total + m_Area2 / m_Spacing2
                Return total
            End Get
        End Property

        ''' <summary>The whole tube: the length in the panel plus the leader (world units, inches) to and from the manifold.</summary>
        Public ReadOnly Property TotalLength As Measure(Of UnitLength)
            Get
                Return TotalLengthInPanel + 2 * LeaderLength * UnitLength.Inches
            End Get
        End Property

        ''' <summary>The circuit's share of its panel's flow.</summary>
        Public Property Flow As Measure(Of UnitVolumetricFlowRate)
            Get
                Return m_Flow
            End Get
            Set(value As Measure(Of UnitVolumetricFlowRate))
                m_Flow = If(value, UnitVolumetricFlowRate.Zero)
            End Set
        End Property

        ''' <summary>The circuit's share of its panel's load.</summary>
        Public Property TotalLoad As Measure(Of UnitPower)
            Get
                Return m_TotalLoad
            End Get
            Set(value As Measure(Of UnitPower))
                m_TotalLoad = If(value, UnitPower.Zero)
            End Set
        End Property

        ''' <summary>A copy that stands for the same quick circuit: it keeps the circuit's ID.</summary>
        Public Overrides Function Clone() As CADEntity
            Dim c = DirectCast(MyBase.Clone(), QuickCircuit)
            c.ID = ID
            Return c
        End Function
#End Region

    End Class

    ''' <summary>A list of quick design circuits.</summary>
    <Serializable()>
    Public Class QuickCircuitsCollection
        Inherits Collection(Of QuickCircuit)

        ''' <summary>True when the user has edited the circuits of the panel by hand.</summary>
        Public Property IsCircuitsCustomized As Boolean

        ''' <summary>True when a circuit of the list has the ID (a Guid's text).</summary>
        Public Overloads Function Contains(ByVal id As String) As Boolean
            Return Me.Any(Function(c) c.ID.ToString = id)
        End Function

        ''' <summary>The circuit with the ID (a Guid's text), or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal id As String) As QuickCircuit
            Get
                Return Me.FirstOrDefault(Function(c) c.ID.ToString = id)
            End Get
        End Property

        ''' <summary>The distinct manifold location IDs of the circuits, in order of first use.</summary>
        Public ReadOnly Property ManifoldLocationIDs As List(Of String)
            Get
                Return Me.Select(Function(c) c.ManifoldLocationID).Distinct().ToList()
            End Get
        End Property

        ''' <summary>The circuits at the manifold location.</summary>
        Public Function FilterByManifoldLoc(ByVal manifoldLocationID As String) As QuickCircuitsCollection
            Dim result As New QuickCircuitsCollection
            For Each c In Me
                If c.ManifoldLocationID = manifoldLocationID Then result.Add(c)
            Next
            Return result
        End Function

        ''' <summary>True when any circuit has a manifold chosen by the user.</summary>
        Public ReadOnly Property HasAnyCustomManifolds As Boolean
            Get
                Return Me.Any(Function(c) c.CustomManifoldID <> String.Empty)
            End Get
        End Property

        ''' <summary>The sum of the circuits' areas.</summary>
        Public ReadOnly Property TotalCircuitArea As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each c In Me
                    total = total + c.TotalArea
                Next
                Return total
            End Get
        End Property

        ''' <summary>The sum of the circuits' tube lengths in the panel.</summary>
        Public ReadOnly Property TotalLengthInPanel As Measure(Of UnitLength)
            Get
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                For Each c In Me
                    total = total + c.TotalLengthInPanel
                Next
                Return total
            End Get
        End Property

        ''' <summary>The sum of the circuits' whole tube lengths.</summary>
        Public ReadOnly Property TotalLength As Measure(Of UnitLength)
            Get
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                For Each c In Me
                    total = total + c.TotalLength
                Next
                Return total
            End Get
        End Property

        ''' <summary>True when the circuits are laid at more than one spacing.</summary>
        Public ReadOnly Property IsMultiSpacing As Boolean
            Get
                Dim spacings As New List(Of Double)
                For Each c In Me
                    If c.Spacing1 IsNot Nothing AndAlso c.Area1.RawValue > 0 Then spacings.Add(c.Spacing1.RawValue)
                    If c.Spacing2 IsNot Nothing AndAlso c.Area2.RawValue > 0 Then spacings.Add(c.Spacing2.RawValue)
                Next
                Return spacings.Distinct().Count() > 1
            End Get
        End Property

        ''' <summary>Splits the flow over the circuits in proportion to their areas.</summary>
        Public Sub AllocateFlowByArea(ByVal totalFlow As Measure(Of UnitVolumetricFlowRate))
            Dim total = TotalCircuitArea.RawValue
            For Each c In Me
                c.Flow = If(total > 0, totalFlow * (c.TotalArea.RawValue / total), UnitVolumetricFlowRate.Zero)
            Next
        End Sub

        ''' <summary>Splits the flow over the circuits in proportion to their tube lengths.</summary>
        Public Sub AllocateFlowByLength(ByVal totalFlow As Measure(Of UnitVolumetricFlowRate))
            Dim total = TotalLength.RawValue
            For Each c In Me
                c.Flow = If(total > 0, totalFlow * (c.TotalLength.RawValue / total), UnitVolumetricFlowRate.Zero)
            Next
        End Sub

        ''' <summary>Gives every circuit an actuator, or takes them all away.</summary>
        Public Sub SetAllActuators(ByVal hasActuator As Boolean)
            For Each c In Me
                c.HasActuator = hasActuator
            Next
        End Sub

        ''' <summary>A list of copies of the circuits (same IDs), customized as this one is.</summary>
        Public Function Clone() As QuickCircuitsCollection
            Dim result As New QuickCircuitsCollection With {.IsCircuitsCustomized = IsCircuitsCustomized}
            For Each c In Me
                result.Add(DirectCast(c.Clone(), QuickCircuit))
            Next
            Return result
        End Function

        ''' <summary>Sorts the circuits by manifold ID, then by name.</summary>
        Public Sub SortByManifold()
            Dim list = DirectCast(Me.Items, List(Of QuickCircuit))
            list.Sort(Function(a, b)
                          Dim c = String.Compare(a.ManifoldID, b.ManifoldID, StringComparison.CurrentCultureIgnoreCase)
                          If c <> 0 Then Return c
                          Return String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase)
                      End Function)
        End Sub

        ''' <summary>Drops the manifolds the user chose, so the automatic assignment decides again.</summary>
        Public Sub ClearCustomManifoldIDs()
            For Each c In Me
                c.CustomManifoldID = String.Empty
            Next
        End Sub

        ''' <summary>Adds each circuit of the list.</summary>
        Public Overloads Sub Add(ByVal circuits As QuickCircuitsCollection)
            For Each c In circuits
                Add(c)
            Next
        End Sub

    End Class

    ''' <summary>
    ''' The heated floor panel of a quick design area: its circuits, manifold and zone. A room's
    ''' FloorHeatingPanel is one.
    ''' </summary>
    <Serializable()>
    Public MustInherit Class QuickHeatedPanel

        Private m_Circuits As New QuickCircuitsCollection
        Private m_ManifoldID As String = ""

        ''' <summary>The area the panel is the floor of.</summary>
        Protected MustOverride ReadOnly Property PanelOwner As QuickDesignAreaBase

        ''' <summary>The quick design room (or snow melt area) the panel is the floor of, or Nothing for a drawn area's panel.</summary>
        Public ReadOnly Property Room As QuickDesignAreaBase
            Get
                Return PanelOwner
            End Get
        End Property

        ''' <summary>The panel's circuits.</summary>
        Public Property Circuits As QuickCircuitsCollection
            Get
                Return m_Circuits
            End Get
            Set(value As QuickCircuitsCollection)
                m_Circuits = If(value, New QuickCircuitsCollection)
            End Set
        End Property

        ''' <summary>The number of circuits in the panel.</summary>
        Public Property NumCircuits As Integer
            Get
                Return m_Circuits.Count
            End Get
            Set(value As Integer)
                SetNumCircuits(value)
            End Set
        End Property

        ''' <summary>The quick design manifold location the panel's circuits run from, or empty.</summary>
        Public Property ManifoldID As String
            Get
                Return m_ManifoldID
            End Get
            Set(value As String)
                m_ManifoldID = If(value, "")
            End Set
        End Property

        ''' <summary>The zone the panel's circuits belong to.</summary>
        Public Property Zone As Zone

        ''' <summary>The spacings of a panel laid with more than one spacing, or Nothing.</summary>
        Public Property MultiSpacing As Radiant.MultipleSpacingSettings

        ''' <summary>The flow through the panel, as worked out (split over the circuits).</summary>
        Public Property TotalFlowRate As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero

        ''' <summary>The water temperature supplied to the panel, as worked out.</summary>
        Public Property ActualSuppliedWaterTemp As Measure(Of UnitTemperature)

        ''' <summary>The temperature drop across the panel, as worked out.</summary>
        Public Property ActualDeltaT As Measure(Of UnitTemperatureDiff)

        ''' <summary>The tube the panel is laid with (its ID), or empty for the default.</summary>
        Public Property TubeTypeID As String = ""

        ''' <summary>The area the tubing covers.</summary>
        Public Property TubingArea As Measure(Of UnitArea)

        ''' <summary>The tube spacing of the panel.</summary>
        Public Property Spacing As Measure(Of UnitLength)

        ''' <summary>The heat the water delivers to the panel.</summary>
        Public MustOverride ReadOnly Property TotalRadiantLoad As Measure(Of UnitPower)

    End Class

    ''' <summary>A list of quick design heated panels.</summary>
    <Serializable()>
    Public Class QuickHeatedPanelCollection
        Inherits Collection(Of QuickHeatedPanel)

        ''' <summary>Adds each panel of the list.</summary>
        Public Overloads Sub Add(ByVal panels As IEnumerable(Of QuickHeatedPanel))
            For Each p In panels
                Add(p)
            Next
        End Sub

        ''' <summary>The panels whose circuits run from the manifold (by location or sub-manifold ID).</summary>
        Public Function FilterByManifoldID(ByVal manifoldID As String) As QuickHeatedPanelCollection
            Dim result As New QuickHeatedPanelCollection
            For Each p In Me
                If p.ManifoldID = manifoldID OrElse p.Circuits.Any(Function(c) c.ManifoldID = manifoldID) Then result.Add(p)
            Next
            Return result
        End Function

        ''' <summary>The distinct manifold IDs the panels' circuits run from, in order of first use.</summary>
        Public ReadOnly Property ManifoldIDs As List(Of String)
            Get
                Return Circuits.Select(Function(c) c.ManifoldID).Distinct().ToList()
            End Get
        End Property

        ''' <summary>The number of circuits of all the panels.</summary>
        Public ReadOnly Property CircuitCount As Integer
            Get
                Return Me.Sum(Function(p) p.NumCircuits)
            End Get
        End Property

        ''' <summary>The sum of the panels' flows.</summary>
        Public ReadOnly Property TotalFlow As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim total As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                For Each p In Me
                    If p.TotalFlowRate IsNot Nothing Then total = total + p.TotalFlowRate
                Next
                Return total
            End Get
        End Property

        ''' <summary>The sum of the panels' radiant loads.</summary>
        Public ReadOnly Property TotalRadiantLoad As Measure(Of UnitPower)
            Get
                Dim total As Measure(Of UnitPower) = UnitPower.Zero
                For Each p In Me
                    If p.TotalRadiantLoad IsNot Nothing Then total = total + p.TotalRadiantLoad
                Next
                Return total
            End Get
        End Property

        ''' <summary>The sum of the panels' whole tube lengths.</summary>
        Public ReadOnly Property TotalTubingLength As Measure(Of UnitLength)
            Get
                Return Circuits.TotalLength
            End Get
        End Property

        ''' <summary>The number of distinct zones the panels belong to.</summary>
        Public ReadOnly Property NumZones As Integer
            Get
                Return Me.Where(Function(p) p.Zone IsNot Nothing).Select(Function(p) p.Zone).Distinct().Count()
            End Get
        End Property

        ''' <summary>True when the panels of the manifold belong to more than one zone.</summary>
        Public Function IsManfoldMultiZone(ByVal manifoldID As String) As Boolean
            Return FilterByManifoldID(manifoldID).NumZones > 1
        End Function

        ''' <summary>The largest temperature drop of the panels, or Nothing when none is worked out.</summary>
        Public ReadOnly Property MaxDeltaT As Measure(Of UnitTemperatureDiff)
            Get
                Dim result As Measure(Of UnitTemperatureDiff) = Nothing
                For Each p In Me
                    If p.ActualDeltaT Is Nothing Then Continue For
                    If result Is Nothing OrElse p.ActualDeltaT.RawValue > result.RawValue Then result = p.ActualDeltaT
                Next
                Return result
            End Get
        End Property

        ''' <summary>All the panels' circuits.</summary>
        Public ReadOnly Property Circuits As QuickCircuitsCollection
            Get
                Dim result As New QuickCircuitsCollection
                For Each p In Me
                    result.Add(p.Circuits)
                Next
                Return result
            End Get
        End Property

    End Class

End Namespace
