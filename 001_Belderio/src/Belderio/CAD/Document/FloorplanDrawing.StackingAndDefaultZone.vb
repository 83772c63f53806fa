Namespace Belderio.CAD.Document

    Partial Public Class FloorplanDrawing

        ''' <summary>True when the floorplan is stacked on no other (a snow melt plan): it then has no floorplan below.</summary>
        Private m_IsUnstacked As Boolean

        ''' <summary>
        ''' Stacks the floorplan on below: it takes the level right above below (the levels from
        ''' there up move one up) and the document's floorplans are put in level order. Nothing
        ''' leaves it stacked on no floorplan; below being the floorplan itself changes nothing.
        ''' </summary>
        Private Sub SetFloorplanBelow(ByVal below As FloorplanDrawing)
            If below Is Nothing Then
                m_IsUnstacked = True
                Return
            End If
            If below Is Me Then Return
            m_IsUnstacked = False
            If m_Document Is Nothing OrElse Not m_Document.Floorplans.Contains(below) OrElse Not m_Document.Floorplans.Contains(Me) Then Return
            Dim level = below.LevelNumber + 1
            For Each fp In m_Document.Floorplans
                If fp IsNot Me AndAlso fp.LevelNumber >= level Then fp.LevelNumber += 1
            Next
            LevelNumber = level
            m_Document.Floorplans.SortByElevation()
        End Sub

    End Class

End Namespace

Namespace Belderio.CAD.Document

    Partial Public Class FloorplanDrawing

        ''' <summary>
        ''' The zone number a new area of the level is put in: the lowest number of the level's
        ''' zones, or the next free number of the document when the level has none.
        ''' </summary>
        Public ReadOnly Property DefaultZoneNumber As Integer
            Get
                Dim zones = Me.Zones
                If zones.Count > 0 Then Return zones.Min(Function(z) z.Number)
                Return GetNextZoneNumber()
            End Get
        End Property

    End Class


End Namespace
