Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss
Imports Belderio.Library

' What the project and rooms dialogs' controls read from the document: the kinds of construction a
' level can have, a level's heating type, the cooling zones its rooms are put in and whether the
' project is cooled in several zones, panel construction equality, and walls on a room's outline.
Namespace Belderio.CAD.Document

    Partial Public Class FloorplanDrawing

        ''' <summary>
        ''' The kinds of construction a level's floor can have, one entry each: its key is the
        ''' construction type's name, its tag the type.
        ''' </summary>
        Public Shared Function GetFloorplanTypeList() As DataItemCollection
            Dim list As New DataItemCollection
            For Each entry In {New KeyValuePair(Of FloorplanStructureType, String)(FloorplanStructureType.Suspended, "Suspended Floor"),
                               New KeyValuePair(Of FloorplanStructureType, String)(FloorplanStructureType.SlabOnGrade, "Slab on Grade"),
                               New KeyValuePair(Of FloorplanStructureType, String)(FloorplanStructureType.Basement, "Basement"),
                               New KeyValuePair(Of FloorplanStructureType, String)(FloorplanStructureType.CrawlSpace, "Crawl Space")}
                list.Add(New DataItem(entry.Key.ToString(), entry.Value, entry.Key))
            Next
            Return list
        End Function

        ''' <summary>
        ''' How the level is heated: the heating type its heated rooms share, else the project's
        ''' heating type (Not Heated without a project).
        ''' </summary>
        Public ReadOnly Property HeatingType As HeatingType
            Get
                Dim types = Rooms.Where(Function(r) r.HeatingType IsNot Nothing AndAlso r.HeatingType IsNot HeatLoss.HeatingType.NotHeated) _
                                 .Select(Function(r) r.HeatingType).Distinct().ToList()
                If types.Count = 1 Then Return types(0)
                If Document Is Nothing OrElse Document.DesignSettings.HeatingType Is Nothing Then Return HeatLoss.HeatingType.NotHeated
                Return Document.DesignSettings.HeatingType
            End Get
        End Property

    End Class

    Partial Public Class CADDocument

        ''' <summary>The cooling zones the project's rooms are put in, each once, in the order of the rooms.</summary>
        Public ReadOnly Property CoolingZones As List(Of String)
            Get
                Return AllRooms.Select(Function(r) r.CoolingZone).Where(Function(z) Not String.IsNullOrEmpty(z)).Distinct().ToList()
            End Get
        End Property

    End Class

End Namespace

Namespace Belderio.Radiant

    Partial Public Class RadiantPanelStructure

        ''' <summary>True when both are the same panel construction (or both are Nothing).</summary>
        Public Shared Function ArePanelsEqual(ByVal a As RadiantPanelStructure, ByVal b As RadiantPanelStructure) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a Is b OrElse a.IsEqualTo(b)
        End Function

    End Class

End Namespace

Namespace Belderio.CAD.Document

    Partial Public Class DesignSettings

        Private m_IsCoolingMultiZone As Boolean = True

        ''' <summary>True when the project is cooled in several zones, so each room is put in a cooling zone.</summary>
        Public Property IsCoolingMultiZone As Boolean
            Get
                Return m_IsCoolingMultiZone
            End Get
            Set(value As Boolean)
                m_IsCoolingMultiZone = value
            End Set
        End Property

    End Class

End Namespace

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class Wall

        ''' <summary>True when the wall lies on the outline of a room (a room on either side).</summary>
        Public ReadOnly Property IsRoomBoundary As Boolean
            Get
                Return LeftRoom IsNot Nothing OrElse RightRoom IsNot Nothing
            End Get
        End Property

    End Class

End Namespace
