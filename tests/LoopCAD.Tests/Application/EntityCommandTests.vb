' Checks commands acting on the workspace selection, snap constraints and the lookup of entity
' property controls. The selection test shows that show label, hide label and delete each act on
' every selected wall as one undo step, and that a design error solution wraps a single command.
' The constraint test shows the X axis constraint ends at once, while the perpendicular one waits
' for an edge to be picked; both are anchored at the last pressed point. The last test registers a
' control factory for a base type and finds it for a subclass.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Application

    <Collection("Workspace")>
    Public Class EntityCommandTests

        <Fact>
        Public Sub Selection_commands_change_all_selected_entities_in_one_undo_step()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            Dim doc = aw.NewDocument()
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim w1 = fp.AddWall(New PointG(0, 0), New PointG(10, 0))
            Dim w2 = fp.AddWall(New PointG(0, 0), New PointG(0, 10))
            w1.Label.Visible = False
            w2.Label.Visible = True
            aw.SelectedEntities.Clear()

            Dim show As New EntityShowLabelCommand, hide As New EntityHideLabelCommand, delete As New DrawingDeleteCommand
            ' Nothing is selected yet, so delete is disabled.
            Assert.False(delete.CanExecute())
            aw.SelectedEntities.Add(w1)
            aw.SelectedEntities.Add(w2)
            ' Hide is enabled because w2's label is still shown.
            Assert.True(hide.CanExecute())
            show.Execute()
            Assert.True(w1.Label.Visible)
            ' Once every selected label is shown, show has nothing left to do and is disabled.
            Assert.False(show.CanExecute())
            Assert.Equal("Show Label", doc.UndoManager.UndoName)

            delete.Execute()
            Assert.Empty(fp.Walls)
            Assert.Empty(aw.SelectedEntities)
            ' One undo brings back both walls, so the delete was a single step.
            doc.Undo()
            Assert.Equal(2, fp.Walls.Count)

            Dim deleteOne As New DeleteEntityCommand(w1, "Delete Wall")
            Dim solution As New CommandDesignErrorSolution(deleteOne)
            Assert.Equal("Delete Wall", solution.Name)
            Assert.True(solution.IsExecutable)
            solution.Execute()
            ' The solution runs once; afterwards it reports itself not executable.
            Assert.False(solution.IsExecutable)
            Assert.Equal(1, fp.Walls.Count)
            aw.CloseDocument()
        End Sub

        <Fact>
        Public Sub Constraints_run_through_the_last_pressed_point()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LastMouseDownPoint = New PointG(5, 5)
            aw.WorldUnitsPerPixel = 1
            Dim data As New SnapData
            ' One edge from (100,0) to (150,50), lying on the line y = x - 100.
            data.SnapVectors.Add(New Vector(100, 0, 150, 50))
            Dim axis As New SelectConstraintOperation(SnapConstraintType.XAxis, data)
            Dim done As Boolean
            AddHandler axis.Done, Sub(s, e) done = True
            axis.Start()
            Assert.True(done)
            ' The X axis constraint holds y at the last pressed 5, so (40,30) snaps to (40,5).
            Assert.True(SnapCalculator.SnapPoint(data, New PointG(40, 30)).SnappedLocation.IsEqualTo(New PointG(40, 5)))

            Dim perpendicular As New SelectConstraintOperation(SnapConstraintType.Perpendicular, data)
            perpendicular.Start()
            ' Far from the edge: nothing is picked yet.
            perpendicular.MouseDown(MouseButtons.Left, 0, 0, 60, 40)
            Assert.Equal(0.0, data.ConstraintVector.DeltaY, 6)
            ' (122,20) lies about 1.4 units from the edge. The constraint then runs perpendicular
            ' to the edge's (1,1) direction, so DeltaX = -DeltaY, and it starts from x = 5 of the
            ' last pressed point.
            perpendicular.MouseDown(MouseButtons.Left, 0, 0, 122, 20)
            Assert.Equal(0.0, data.ConstraintVector.DeltaX + data.ConstraintVector.DeltaY, 6)
            Assert.NotEqual(0.0, data.ConstraintVector.DeltaX, 6)
            Assert.Equal(5.0, data.ConstraintVector.X1, 6)
        End Sub

        <Fact>
        Public Sub Property_controls_are_found_by_the_entitys_type_or_its_base()
            Dim aw = ApplicationWorkspaceClass.Instance()
            ' An entity type of its own: the started add-on registers controls for the program's types.
            Dim shape As New ProbeShape
            ' Nothing registered so far matches ProbeShape or its bases.
            Assert.Null(aw.GetEntityPropertiesControl(shape))
            Dim made As New List(Of CADEntity)
            aw.RegisterEntityPropertyControl(GetType(PolygonObject), Function() New ProbeControl(made))
            ' The lookup falls back to the registered base type, builds a control from the factory
            ' and initializes it with the shape.
            Assert.NotNull(aw.GetEntityPropertiesControl(shape))
            Assert.Same(shape, made.Single())
        End Sub

        Private Class ProbeShape
            Inherits PolygonObject
        End Class

        Private Class ProbeControl
            Implements IEntityPropertyControl
            Private ReadOnly m_Made As List(Of CADEntity)
            Public Sub New(made As List(Of CADEntity))
                m_Made = made
            End Sub
            Public ReadOnly Property Title As String Implements IEntityPropertyControl.Title
                Get
                    Return "Probe"
                End Get
            End Property
            Public Sub Initialize(entity As CADEntity) Implements IEntityPropertyControl.Initialize
                m_Made.Add(entity)
            End Sub
            Public Sub Initialize(entities As EntityCollection) Implements IEntityPropertyControl.Initialize
            End Sub
            Public Sub DoUpdate() Implements IEntityPropertyControl.DoUpdate
            End Sub
            Public Sub RefreshDisplay() Implements IEntityPropertyControl.RefreshDisplay
            End Sub
        End Class

    End Class

End Namespace
