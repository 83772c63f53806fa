' Checks three pieces of report input taken from the document: a Table rendered into a 2D entity
' list, the slab and basement description lines gathered from a room collection, and the rows of
' the document defaults report. Each test builds its own objects and shares no state with the
' others.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.HeatLoss.CSA2012
Imports Belderio.HeatLoss.CSA2012.Basements
Imports Belderio.Units

Namespace Reports

    ''' <summary>What the reports read of the document: drawn tables, foundation styles, defaults.</summary>
    Public Class ReportMembersTests

        <Fact>
        Public Sub TableIsDrawnAtItsLeastWidthWithTitleAndFilledCells()
            ' Width 200 acts as a floor for the table's width, and with texts as short as these
            ' the drawn grid comes out exactly 200 wide, which the width assertion below relies
            ' on.
            Dim t As New Table With {.Title = "Totals", .Point = New PointG(10, 300), .MinWidth = 200}
            t.SetTableSize(2, 2)
            t.Cell(0, 0).Text = "Name"
            t.Cell(0, 1).Text = "Load"
            t.Cell(1, 0).Text = "Kitchen"
            Dim list As New EntityList2D
            t.Render2D(list, EntityRenderingContext.Drawing)

            ' Title plus the three filled cells; the empty cell writes nothing.
            Dim texts = list.OfType(Of CADText)().ToList()
            ' Four texts: the title plus three of the four cells, since cell (1, 1) is given no
            ' text.
            Assert.Equal(4, texts.Count)
            Assert.Contains(texts, Function(x) x.Text = "Totals")
            ' The short texts are stretched to the least width, drawn from the table's point.
            Dim lines = list.FilterToLinesOnly().BoundingRectangle
            Assert.Equal(10.0, lines.Left, 3)
            Assert.Equal(200.0, lines.Width, 3)
            ' The rows go down from under the title.
            Assert.True(lines.Bottom <= 300)
        End Sub

        <Fact>
        Public Sub CsaSlabStylesAreListedOnceEachAndRoomsWithoutSlabAreSkipped()
            Dim settings As New CSAFoundationSettings With {.Description = "Slab A", .FloorInsulation = 10 * UnitRValue.R}
            Dim rooms As New Belderio.HeatLoss.CSA2012.RoomCollection
            ' These three rooms share one settings object, so their slabs should yield a single
            ' line however many rooms use it, including the one whose area is zero.
            For Each area In {100.0, 50.0, 0.0}
                Dim r As New Belderio.HeatLoss.CSA2012.Room With {.Name = "R" & area}
                r.SlabFloor = New SlabFloor With {.Area = area * UnitArea.Feet2, .SlabSettings = settings}
                rooms.Add(r)
            Next
            Dim other As New Belderio.HeatLoss.CSA2012.Room With {.Name = "Other"}
            other.SlabFloor = New SlabFloor With {.Area = 20 * UnitArea.Feet2, .SlabSettings = New CSAFoundationSettings With {.Description = "Slab B"}}
            rooms.Add(other)

            Dim rv As New MeasureRvSimpleTemplate(UnitRValue.R, "0.0")
            Dim length As New MeasureTemplate(Of UnitLength)(UnitLength.Inches, "0")
            Dim lines = rooms.UniqueSlabDescriptions(rv, length)
            ' There is one line per distinct settings object, in the order the rooms were added:
            ' Slab A from the first three rooms, then Slab B from Other.
            Assert.Equal(2, lines.Count)
            Assert.StartsWith("Slab A:", lines(0))
            Assert.StartsWith("Slab B:", lines(1))
            ' Only slab floors are set on these rooms, so the basement list has nothing to
            ' describe.
            Assert.Empty(rooms.UniqueBasementDescriptions(rv, length))
        End Sub

        <Fact>
        Public Sub DefaultsReportListsTheDocumentsSettingsByGroup()
            ' A missing document yields no rows rather than an error.
            Assert.Empty(Belderio.LoopCAD.DocumentDefaultsReportForm.GetRows(Nothing))
            Dim rows = Belderio.LoopCAD.DocumentDefaultsReportForm.GetRows(New CADDocument)
            Assert.Contains(rows, Function(r) r.Section = "Design Settings" AndAlso r.Name = "DrawingOnly" AndAlso (r.Value = "Yes" OrElse r.Value = "No"))
            Assert.Contains(rows, Function(r) r.Section = "Radiant Design")
            ' Measures in the program's units, not in SI base units (a room at 294.26 K).
            Assert.Contains(rows, Function(r) r.Name = "RoomTempAboveGrade" AndAlso (r.Value.EndsWith("°F") OrElse r.Value.EndsWith("°C")))
            Assert.DoesNotContain(rows, Function(r) r.Value Is Nothing)
        End Sub

    End Class

End Namespace
