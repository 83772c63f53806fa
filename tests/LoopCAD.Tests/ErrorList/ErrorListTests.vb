' Uses RoomErrorAddOn as the workspace's validation to drive the error list: each room gives an
' error with a command solution and a text solution, and a suggestion note always follows. The
' first test traces a validation through the list rows, the right-click solution items, a solution
' that runs, and closing the document. The other two tests pin how measure clamping treats unset
' bounds and how a room panel's spacing falls back to a default.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Library
Imports Belderio.Units

Namespace ErrorList

    ''' <summary>An add-on whose validation finds each room of the current floorplan too small (deleting it is the fix), and a note.</summary>
    Public Class RoomErrorAddOn
        Inherits Application.TestAddOn
        Implements IApplicationAddOn

        ''' <summary>
        ''' Only the current floorplan's rooms are read; the note is added after the loop, so it
        ''' comes last and appears even when there are no rooms.
        ''' </summary>
        Public Shadows Function ValidateDocument(document As CADDocument) As DesignErrorCollection Implements IApplicationAddOn.ValidateDocument
            Dim errors As New DesignErrorCollection
            For Each rm As Room In document.CurrentFloorplan.Rooms
                Dim e As New DesignErrorSimple("Room too small", rm, ErrorSeverity.Error)
                ' The solutions are added in the order their menu items are expected later: Delete
                ' Room, then Enlarge.
                e.AddSolution(New CommandDesignErrorSolution(New DeleteEntityCommand(rm, "Delete Room")))
                e.AddSolution(New DesignErrorTextSolution("Enlarge", "Draw the room larger."))
                errors.Add(e)
            Next
            errors.Add(New DesignErrorSimpleNoSolution("NOTE", "Note", "Check the design.", ErrorSeverity.Suggestion))
            Return errors
        End Function
    End Class

    ''' <summary>
    ''' ErrorListView and ErrorSolutionItems, used by the test, come from DrawingViewBase; this view
    ''' only adds its ID.
    ''' </summary>
    Public Class ErrorListStep
        Inherits DrawingViewBase
        Public Overrides ReadOnly Property ID As String
            Get
                Return "ERRORS"
            End Get
        End Property
    End Class

    <Collection("Workspace")>
    Public Class ErrorListTests

        <Fact>
        Public Sub A_validated_error_shows_as_a_row_and_its_right_click_solution_runs()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New RoomErrorAddOn)
            Dim doc = aw.NewDocument()
            Dim plan = doc.Floorplans.CreateFloorplan("Main")
            doc.CurrentFloorplan = plan
            ' The names Kitchen and Main become the row's second and third columns.
            plan.Entities.Add(New Room("Kitchen", New Polygon({New PointG(0, 0), New PointG(10, 0), New PointG(10, 10), New PointG(0, 10)})))
            Using view As New ErrorListStep
                ' The list stays empty until a validation runs.
                Assert.Equal(0, view.ErrorListView.Items.Count)
                aw.DetailedValidateDocument()
                ' The document keeps the errors too (the radiant calculation reads them there).
                Assert.Same(aw.DesignErrors, doc.DesignErrors)

                Dim rows = view.ErrorListView.Items.Cast(Of ListViewItem)().ToList()
                ' The columns are the error text, the room's name, the floorplan's name, and the
                ' error text again.
                Assert.Equal({"Room too small", "Kitchen", "Main", "Room too small"}, rows(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))
                ' Severity sets the image key: Error for the room, and Information for the
                ' Suggestion note.
                Assert.Equal({"Error", "Information"}, rows.Select(Function(r) r.ImageKey))
                Assert.Empty(view.ErrorSolutionItems(rows(1)))

                Dim items = view.ErrorSolutionItems(rows(0))
                Dim buttons = items.Cast(Of CommandMenuItem)().Select(Function(i) i.Control).ToList()
                Assert.Equal({"Delete Room", "Enlarge"}, buttons.Select(Function(b) b.Text))
                ' The text solution only describes a fix, so its item is disabled; the first item
                ' runs the DeleteEntityCommand.
                Assert.False(buttons(1).Enabled)
                CType(buttons(0), DevComponents.DotNetBar.ButtonItem).RaiseClick()
                Assert.Empty(plan.Rooms)
                ' Running the solution validates again: the room's row is gone.
                Assert.Equal({"Note"}, view.ErrorListView.Items.Cast(Of ListViewItem)().Select(Function(r) r.Text))

                ' Closing the document empties the list.
                aw.CloseDocument()
                Assert.Equal(0, view.ErrorListView.Items.Count)
            End Using
        End Sub

        ''' <summary>The radiant calculation clamps with bounds that may be unset: an unset bound does not limit.</summary>
        <Fact>
        Public Sub A_clamp_bound_that_is_nothing_does_not_limit()
            Dim q = 30 * UnitPowerFlux.Btu_per_Hour_per_ft2
            ' With both bounds Nothing, the same instance comes back; an upper bound of 20 on its
            ' own lowers 30 to 20.
            Assert.Same(q, Measure(Of UnitPowerFlux).Clamp(q, Nothing, Nothing))
            Assert.Equal(20.0, Measure(Of UnitPowerFlux).Clamp(q, Nothing, 20 * UnitPowerFlux.Btu_per_Hour_per_ft2).ConvertTo(UnitPowerFlux.Btu_per_Hour_per_ft2), 6)
        End Sub

        ''' <summary>Update Calculations on a room without circuits needs a spacing: the panel's default stands in until one is worked out.</summary>
        <Fact>
        Public Sub A_room_without_tubing_has_its_panels_default_spacing_until_one_is_worked_out()
            Dim rm As New Room("Den", New Polygon({New PointG(0, 0), New PointG(10, 0), New PointG(10, 10), New PointG(0, 10)}))
            ' With no tubing, TubeSpacingAverage gives the panel's DefaultSpacing of 9 in until
            ' TubeSpacing_Average is set, after which 6 in is read.
            rm.FloorRadiantPanel.RadiantPanel = New Belderio.Radiant.RadiantPanel With {.DefaultSpacing = 9 * UnitLength.Inches}
            Assert.Equal(9.0, rm.FloorRadiantPanel.TubeSpacingAverage.ConvertTo(UnitLength.Inches), 6)
            rm.FloorRadiantPanel.TubeSpacing_Average = 6 * UnitLength.Inches
            Assert.Equal(6.0, rm.FloorRadiantPanel.TubeSpacingAverage.ConvertTo(UnitLength.Inches), 6)
        End Sub

    End Class

End Namespace
