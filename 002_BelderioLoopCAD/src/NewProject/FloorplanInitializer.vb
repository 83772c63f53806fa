Imports Belderio.CAD.Document
Imports Belderio.HeatLoss

Namespace NewProject

    ''' <summary>
    ''' Lays out a new project's levels: a bottom level of the construction chosen for it and the
    ''' floors stacked above it, each over the one below.
    ''' </summary>
    Public NotInheritable Class FloorplanInitializer

        Private Shared ReadOnly FloorNames As String() = {"Main Floor", "Second Floor", "Third Floor", "Fourth Floor", "Fifth Floor"}

        Private Sub New()
        End Sub

        ''' <summary>Replaces the project's levels by count levels with a bottom level of bottomType.</summary>
        Public Shared Sub SetupFloorplans(ByVal project As CADDocument, ByVal count As Integer, ByVal bottomType As FloorplanStructureType)
            InitializeFloorplansForRadiant(project.Floorplans, count, bottomType)
        End Sub

        ''' <summary>
        ''' Replaces the levels of floorplans by count levels (at least one): the bottom one of
        ''' bottomType, named for it when it is a basement or crawl space, and the floors above it
        ''' (Main Floor, Second Floor ...) each over the level below.
        ''' </summary>
        Public Shared Sub InitializeFloorplansForRadiant(ByVal floorplans As DocumentFloorplanCollection, ByVal count As Integer, ByVal bottomType As FloorplanStructureType)
            floorplans.Clear()
            Dim floor As Integer = 0
            Select Case bottomType
                Case FloorplanStructureType.Basement
                    floorplans.CreateFloorplan("Basement", bottomType)
                Case FloorplanStructureType.CrawlSpace
                    floorplans.CreateFloorplan("Crawl Space", bottomType)
                Case Else
                    floorplans.CreateFloorplan(FloorName(floor), bottomType)
                    floor += 1
            End Select
            While floorplans.Count < Math.Max(1, count)
                floorplans.CreateFloorplan(FloorName(floor), FloorplanStructureType.Floating)
                floor += 1
            End While
        End Sub

        ''' <summary>The name of the n-th floor above grade (0 is the main floor).</summary>
        Private Shared Function FloorName(ByVal n As Integer) As String
            If n < FloorNames.Length Then Return FloorNames(n)
            Return "Floor " & (n + 1).ToString
        End Function

    End Class

End Namespace
