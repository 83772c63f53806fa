Namespace Belderio.HeatLoss

    ''' <summary>
    ''' A list of constructions, one for each surface added (so a construction can stand in it
    ''' more than once), as the construction legends gather them.
    ''' </summary>
    Public Class IBuildingConstructionCollection
        Inherits System.Collections.ObjectModel.Collection(Of IBuildingConstruction)

        ''' <summary>Each construction once, by reference, in first-seen order, leaving out surfaces with none.</summary>
        Public Function GetUniqueConstructions() As IBuildingConstructionCollection
            Dim result As New IBuildingConstructionCollection
            For Each c In Me
                If c IsNot Nothing AndAlso Not result.Contains(c) Then result.Add(c)
            Next
            Return result
        End Function

    End Class

End Namespace
