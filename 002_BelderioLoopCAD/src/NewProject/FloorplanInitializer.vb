Imports Belderio.CAD.Document
Imports Belderio.HeatLoss

Namespace NewProject

    ''' <summary>
    ''' Sets up the levels of a new radiant project: a bottom level of the chosen kind with the
    ''' above-grade levels stacked on it, named as a house's floors are.
    ''' </summary>
    Public NotInheritable Class FloorplanInitializer

        Private Sub New()
        End Sub

        ''' <summary>The names of the above-grade floors, bottom up; floors past these are "Floor n".</summary>
        Private Shared ReadOnly s_FloorNames As String() = {"Main Floor", "Second Floor", "Third Floor", "Fourth Floor"}

        ''' <summary>
        ''' Replaces the project's levels by count levels (at least one): the bottom one of
        ''' bottomType, the rest above grade. The bottom level becomes the current one.
        ''' </summary>
        Public Shared Sub SetupFloorplans(ByVal project As CADDocument, ByVal count As Integer, ByVal bottomType As FloorplanStructureType)
            Dim floorplans = project.Floorplans
            InitializeFloorplansForRadiant(floorplans, count, bottomType)
            If floorplans.Count > 0 Then project.CurrentFloorplan = floorplans(0)
        End Sub

        ''' <summary>
        ''' Empties the collection and fills it with count levels (at least one): the bottom one of
        ''' bottomType, the rest above grade, numbered from the bottom.
        ''' </summary>
        Public Shared Sub InitializeFloorplansForRadiant(ByRef floorPlans As DocumentFloorplanCollection, ByVal count As Integer, ByVal bottomType As FloorplanStructureType)
            count = Math.Max(1, count)
            floorPlans.Clear()
            Dim belowGrade As Boolean = IsBelowGrade(bottomType)
            Dim aboveIndex As Integer = 0
            If belowGrade Then
                floorPlans.CreateFloorplan("Basement", bottomType)
            Else
                floorPlans.CreateFloorplan(FloorName(0), bottomType)
                aboveIndex = 1
            End If
            While floorPlans.Count < count
                floorPlans.CreateFloorplan(FloorName(aboveIndex), FloorplanStructureType.AboveGrade)
                aboveIndex += 1
            End While
        End Sub

        ''' <summary>True for the kinds of level that lie below grade (basements).</summary>
        Private Shared Function IsBelowGrade(ByVal structureType As FloorplanStructureType) As Boolean
            Select Case structureType
                Case FloorplanStructureType.Basement, FloorplanStructureType.BasementSlab, FloorplanStructureType.BelowGrade,
                     FloorplanStructureType.HeatedBasement, FloorplanStructureType.UnheatedBasement, FloorplanStructureType.BelowGradeHeating
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>The name of the above-grade floor at index (0 for the main floor).</summary>
        Private Shared Function FloorName(ByVal index As Integer) As String
            If index < s_FloorNames.Length Then Return s_FloorNames(index)
            Return "Floor " & (index + 1).ToString()
        End Function

    End Class

End Namespace
