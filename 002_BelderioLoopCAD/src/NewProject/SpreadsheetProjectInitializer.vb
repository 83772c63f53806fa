' For spreadsheet documents, adds one named data area to each floorplan: a QuickSnowMeltArea for
' snow melt projects and a QuickDesignArea otherwise. Other document types are left unchanged.
#Region " Imports "

Imports Belderio.CAD.Document

#End Region

Namespace NewProject
    Public Class SpreadsheetProjectInitializer

#Region " Methods "

        Public Sub InitalizeProject(ByVal project As CADDocument)
            If project.DocumentType = DocumentType.Spreadsheet Then
                Dim snowMeltProject As Boolean = project.RadiantDesignDefaults.IsSnowMeltProject
                InitializeSpreadsheet(project, snowMeltProject)
            End If
        End Sub

        Private Sub InitializeSpreadsheet(ByVal caddocument As CADDocument, ByVal isSnowMeltProject As Boolean)
            ' Adding these starting areas is kept out of the undo history; afterwards tracking is
            ' set to False rather than to its earlier value.
            caddocument.UndoManager.DisableUndoTracking = True
            ' Numbers follow floorplan order, starting at 1: three floorplans give "Room 1", "Room
            ' 2" and "Room 3", and a snow melt project with its single floorplan gives "Snow Melt
            ' 1".
            Dim roomCounter As Integer = 1
            For Each floorplan As FloorplanDrawing In caddocument.Floorplans
                If isSnowMeltProject Then
                    AddSnowMeltAreaToFloorplan(floorplan, "Snow Melt " & roomCounter)
                Else
                    AddQuickDesignAreaToFloorplan(floorplan, "Room " & roomCounter)
                End If
                roomCounter += 1
            Next
            caddocument.UndoManager.DisableUndoTracking = False
        End Sub

        Private Sub AddQuickDesignAreaToFloorplan(ByVal floorplanDrawing As FloorplanDrawing, ByVal name As String)
            Dim quickDesignArea As New QuickDesignArea()
            quickDesignArea.Name = name
            ' The area is linked to its floorplan before it joins that floorplan's data entities,
            ' for both area kinds.
            quickDesignArea.SetFloorplan(floorplanDrawing)
            floorplanDrawing.DataEntities.Add(quickDesignArea)
        End Sub

        Private Sub AddSnowMeltAreaToFloorplan(ByVal floorplanDrawing As FloorplanDrawing, ByVal name As String)
            Dim snowMeltArea As New QuickSnowMeltArea()
            snowMeltArea.Name = name
            snowMeltArea.SetFloorplan(floorplanDrawing)
            floorplanDrawing.DataEntities.Add(snowMeltArea)
        End Sub

#End Region

    End Class

End Namespace
