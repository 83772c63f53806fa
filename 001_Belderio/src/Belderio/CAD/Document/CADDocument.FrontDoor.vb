Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ' The project's front door: the door the heat loss methods take as the building's main
    ' entrance (CSA F280-12 records the wall that holds it).
    Partial Public Class CADDocument

        Private m_FrontDoor As Door

        ''' <summary>
        ''' The building's front door, or Nothing when none is chosen or the chosen door is no longer
        ''' on any of the project's floorplans.
        ''' </summary>
        Public Property FrontDoor As Door
            Get
                If m_FrontDoor Is Nothing Then Return Nothing
                For Each fp In Floorplans
                    If fp.Entities.Contains(m_FrontDoor) Then Return m_FrontDoor
                Next
                Return Nothing
            End Get
            Set(value As Door)
                m_FrontDoor = value
            End Set
        End Property

    End Class

End Namespace
