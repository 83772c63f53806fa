Imports System.Collections.ObjectModel

Namespace Belderio.CAD.Document

    ''' <summary>How the entities of a layer are picked with the mouse.</summary>
    Public Enum EnititySelectionMode
        ''' <summary>The layer's usual way.</summary>
        [Default]
        ''' <summary>Not pickable.</summary>
        None
        ''' <summary>Everything on the layer.</summary>
        All
        ''' <summary>Picked by their outline.</summary>
        PolyLine
        ''' <summary>Picked through the room they are in.</summary>
        ByRoom
        ''' <summary>Picking a parent picks its children.</summary>
        SelectChildrenFromParent
        ''' <summary>Picked through a filter module.</summary>
        FilterModule2
    End Enum

    ''' <summary>The IDs of a document's layers. A layer whose ID starts with a group's ID and "_" belongs to that group.</summary>
    Public NotInheritable Class LayerIDs
        Public Const GENERAL As String = "GENERAL"
        Public Const BUILDING As String = "BUILDING"
        Public Const BUILDING_JOISTS As String = "BUILDING_JOISTS"
        Public Const HVAC As String = "HVAC"
        Public Const HYDRONIC As String = "HYDRONIC"
        Public Const RADIANT As String = "RADIANT"
        Public Const RADIANT_CIRCUITENTRY As String = "RADIANT_CIRCUITENTRY"
        Public Const RADIANT_CIRCUITS As String = "RADIANT_CIRCUITS"
        Public Const RADIANT_CIRCUITS_LABELS As String = "RADIANT_CIRCUITS_LABELS"
        Public Const RADIANT_MANIFOLDS As String = "RADIANT_MANIFOLDS"
        Public Const RADIANT_MANIFOLDS_LABELS As String = "RADIANT_MANIFOLDS_LABELS"

        ''' <summary>Every layer ID, in the default drawing order (first drawn first).</summary>
        Public Shared ReadOnly Property All As String()
            Get
                Return {GENERAL, BUILDING, BUILDING_JOISTS, HVAC, HYDRONIC, RADIANT, RADIANT_CIRCUITENTRY, RADIANT_CIRCUITS, RADIANT_CIRCUITS_LABELS, RADIANT_MANIFOLDS, RADIANT_MANIFOLDS_LABELS}
            End Get
        End Property

        Private Sub New()
        End Sub
    End Class

    ''' <summary>A layer: whether its entities are drawn and can be picked, and how.</summary>
    <Serializable()>
    Public Class Layer

        Private m_ID As String
        Private m_Name As String
        Private m_Visible As Boolean = True
        Private m_Enabled As Boolean = True
        Private m_SelectionMode As EnititySelectionMode = EnititySelectionMode.Default

        ''' <summary>Makes a visible, enabled layer.</summary>
        Public Sub New(ByVal id As String, ByVal name As String)
            m_ID = id
            m_Name = name
        End Sub

        ''' <summary>The layer's ID (see LayerIDs).</summary>
        Public ReadOnly Property ID As String
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>The layer's name as shown.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Whether the layer's entities are drawn.</summary>
        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
            End Set
        End Property

        ''' <summary>Whether the layer's entities can be picked.</summary>
        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(value As Boolean)
                m_Enabled = value
            End Set
        End Property

        ''' <summary>How the layer's entities are picked.</summary>
        Public Property SelectionMode As EnititySelectionMode
            Get
                Return m_SelectionMode
            End Get
            Set(value As EnititySelectionMode)
                m_SelectionMode = value
            End Set
        End Property

        ''' <summary>True when the layer is the group or one of its members.</summary>
        Public Function IsInGroup(ByVal groupID As String) As Boolean
            Return String.Equals(m_ID, groupID, StringComparison.OrdinalIgnoreCase) OrElse m_ID.StartsWith(groupID & "_", StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>The layer's name.</summary>
        Public Overrides Function ToString() As String
            Return m_Name
        End Function

    End Class

    ''' <summary>A layer of a document.</summary>
    <Serializable()>
    Public Class CADLayer
        Inherits Layer

        ''' <summary>Makes a visible, enabled layer.</summary>
        Public Sub New(ByVal id As String, ByVal name As String)
            MyBase.New(id, name)
        End Sub

        ''' <summary>A copy of the layer.</summary>
        Public Function Clone() As CADLayer
            Return DirectCast(MemberwiseClone(), CADLayer)
        End Function

    End Class

End Namespace

Namespace Belderio.CAD.Document.Collections

    ''' <summary>The layers of a document, in drawing order.</summary>
    <Serializable()>
    Public Class LayersCollection
        Inherits Collection(Of CADLayer)

        ''' <summary>A document's standard layers, one per LayerIDs entry, in the default order.</summary>
        Public Shared Function CreateDefault() As LayersCollection
            Dim result As New LayersCollection
            For Each id In LayerIDs.All
                result.Add(New CADLayer(id, Globalization.CultureInfo.InvariantCulture.TextInfo.ToTitleCase(id.ToLowerInvariant().Replace("_", " "))))
            Next
            Return result
        End Function

        ''' <summary>The layer with the ID, added (visible and enabled) when missing.</summary>
        Public Function SafeGetLayer(ByVal id As String) As CADLayer
            Dim found = Me.FirstOrDefault(Function(l) String.Equals(l.ID, id, StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then
                found = New CADLayer(id, id)
                Add(found)
            End If
            Return found
        End Function

        ''' <summary>The layer with the name (ignoring case), or Nothing.</summary>
        Public Function FindLayerByName(ByVal name As String) As CADLayer
            Return Me.FirstOrDefault(Function(l) String.Equals(l.Name, name, StringComparison.CurrentCultureIgnoreCase))
        End Function

        ''' <summary>True when a layer has the ID.</summary>
        Public Overloads Function Contains(ByVal id As String) As Boolean
            Return Me.Any(Function(l) String.Equals(l.ID, id, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>The layers of the group (the same layer objects), as a list.</summary>
        Public Function Filter(ByVal groupID As String) As LayersCollection
            Dim result As New LayersCollection
            For Each l In Me
                If l.IsInGroup(groupID) Then result.Add(l)
            Next
            Return result
        End Function

        ''' <summary>Makes the group's layers visible and pickable.</summary>
        Public Sub EnableLayerGroup(ByVal groupID As String)
            For Each l In Filter(groupID)
                l.Visible = True
                l.Enabled = True
            Next
        End Sub

        ''' <summary>Sets whether every layer of the list can be picked.</summary>
        Public Sub SetEnabled(ByVal enabled As Boolean)
            For Each l In Me
                l.Enabled = enabled
            Next
        End Sub

        ''' <summary>Sets whether every layer of the list is drawn.</summary>
        Public Sub SetVisible(ByVal visible As Boolean)
            For Each l In Me
                l.Visible = visible
            Next
        End Sub

        ''' <summary>Sets how every layer of the list is picked.</summary>
        Public Sub SetSelectionMode(ByVal mode As EnititySelectionMode)
            For Each l In Me
                l.SelectionMode = mode
            Next
        End Sub

        ''' <summary>Sets whether every layer of the list can be picked and is drawn, and how it is picked.</summary>
        Public Sub SetLayerState(ByVal enabled As Boolean, ByVal visible As Boolean, ByVal mode As EnititySelectionMode)
            For Each l In Me
                l.Enabled = enabled
                l.Visible = visible
                l.SelectionMode = mode
            Next
        End Sub

        ''' <summary>Puts the standard layers in their default order (others after them) and hides and disables them all, ready for a view to enable its groups.</summary>
        Public Sub SetDefaultRenderOrder()
            Dim order = LayerIDs.All.ToList()
            Dim sorted = Me.OrderBy(Function(l)
                                        Dim i = order.IndexOf(l.ID)
                                        Return If(i < 0, Integer.MaxValue, i)
                                    End Function).ToList()
            Items.Clear()
            For Each l In sorted
                l.Visible = False
                l.Enabled = False
                Items.Add(l)
            Next
        End Sub

        ''' <summary>A copy with copies of the layers.</summary>
        Public Function DeepClone() As LayersCollection
            Dim result As New LayersCollection
            For Each l In Me
                result.Add(l.Clone())
            Next
            Return result
        End Function

    End Class

End Namespace

Namespace Belderio.CAD.Document.Collections

    ''' <summary>A scale drawings are printed at: its name and how many drawing units one paper unit stands for.</summary>
    <Serializable()>
    Public Class DrawingReportScale

        Private ReadOnly m_Name As String
        Private ReadOnly m_Ratio As Double

        ''' <summary>Makes a scale: 1 on paper is ratio in the drawing.</summary>
        Public Sub New(ByVal name As String, ByVal ratio As Double)
            m_Name = name
            m_Ratio = ratio
        End Sub

        ''' <summary>The scale's name as shown ("1/4 in = 1 ft", "1:50").</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>How many drawing lengths one paper length stands for (48 for 1/4 in = 1 ft).</summary>
        Public ReadOnly Property Ratio As Double
            Get
                Return m_Ratio
            End Get
        End Property

        ''' <summary>The name.</summary>
        Public Overrides Function ToString() As String
            Return m_Name
        End Function

    End Class

    ''' <summary>The scales drawings can be printed at.</summary>
    Public Class DrawingReportScaleCollection
        Inherits Collection(Of DrawingReportScale)

        ''' <summary>The usual architectural and metric scales, largest first.</summary>
        Public Shared Function StandardScales() As DrawingReportScaleCollection
            Return New DrawingReportScaleCollection From {
                New DrawingReportScale("1/2 in = 1 ft", 24),
                New DrawingReportScale("3/8 in = 1 ft", 32),
                New DrawingReportScale("1/4 in = 1 ft", 48),
                New DrawingReportScale("3/16 in = 1 ft", 64),
                New DrawingReportScale("1/8 in = 1 ft", 96),
                New DrawingReportScale("3/32 in = 1 ft", 128),
                New DrawingReportScale("1/16 in = 1 ft", 192),
                New DrawingReportScale("1:20", 20),
                New DrawingReportScale("1:50", 50),
                New DrawingReportScale("1:100", 100),
                New DrawingReportScale("1:200", 200)}
        End Function

        ''' <summary>True when a scale has the name.</summary>
        Public Overloads Function Contains(ByVal name As String) As Boolean
            Return Me.Any(Function(s) s.Name = name)
        End Function

        ''' <summary>The scale with the name, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As DrawingReportScale
            Get
                Return Me.FirstOrDefault(Function(s) s.Name = name)
            End Get
        End Property

    End Class

End Namespace
