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
        Protected MustOverride ReadOnly Property PanelOwner As IRadiantArea

        ''' <summary>The room (or snow melt area) the panel is the floor of.</summary>
        Public ReadOnly Property Room As IRadiantArea
            Get
                Return PanelOwner
            End Get
        End Property

        ''' <summary>The panel's circuits.</summary>
        Public ReadOnly Property Circuits As QuickCircuitsCollection
            Get
                Return m_Circuits
            End Get
        End Property

        ''' <summary>The number of circuits in the panel.</summary>
        Public ReadOnly Property NumCircuits As Integer
            Get
                Return m_Circuits.Count
            End Get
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
        Public Property MultiSpacing As Object

        ''' <summary>The sum of the circuits' flow rates.</summary>
        Public ReadOnly Property TotalFlowRate As Measure(Of UnitVolumetricFlowRate)
            Get
                Dim total As Measure(Of UnitVolumetricFlowRate) = UnitVolumetricFlowRate.Zero
                For Each c In m_Circuits
                    If c.FlowRate IsNot Nothing Then total = total + c.FlowRate
                Next
                Return total
            End Get
        End Property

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
