' Checks that the desktop form's data buttons switch to their grid views and that the plan button
' switches back. It also checks that drawing operations reach the operation host only while the
' drawing view is current. HostPanel stands in for that host: it appends every operation it is
' handed to Started, so the test can count how many got through.
Imports Belderio.CAD.Application

Namespace Application

    <Collection("Workspace")>
    Public Class DesktopViewButtonTests

        ''' <summary>
        ''' Both start entry points append to the same list, so one count covers main and sub
        ''' operations alike; cancelling and entity editors do nothing here.
        ''' </summary>
        Private Class HostPanel
            Inherits Panel
            Implements IOperationHost
            Public Started As New List(Of DrawingOperationBase)
            Public Sub StartDrawingOperation(operation As DrawingOperationBase) Implements IOperationHost.StartDrawingOperation
                Started.Add(operation)
            End Sub
            Public Sub StartSubDrawingOperation(operation As DrawingOperationBase) Implements IOperationHost.StartSubDrawingOperation
                Started.Add(operation)
            End Sub
            Public Sub CancelDrawingOperation() Implements IOperationHost.CancelDrawingOperation
            End Sub
            Public Sub StartEntityEditor(editor As EntityEditor) Implements IOperationHost.StartEntityEditor
            End Sub
        End Class

        <Fact>
        Public Sub Data_view_buttons_show_their_grids_and_plan_view_returns_to_the_drawing_that_runs_the_operations()
            ApplicationWorkspaceClass.Instance().LoadMainAddon(New TestAddOn)
            Using form As New Desktop
                Dim host As New HostPanel
                Dim plan As New TestView("PLAN", host)
                ' Only the plan view gets the host; the grid views take the form's own data view
                ' IDs, the ones its buttons are shown switching to.
                Dim grid As New TestView(Desktop.BuildingDataViewID), manifolds As New TestView(Desktop.ManifoldDataViewID)
                form.AddView(plan)
                form.AddView(grid)
                form.AddView(manifolds)
                form.ShowView(plan)
                Assert.True(form.IsDrawingView)
                Dim op As New SelectConstraintOperation(SnapConstraintType.XAxis, New Belderio.CAD.Application.Snap.SnapData)
                form.StartDrawingOperation(op)
                Assert.Same(op, host.Started.Single())
                form.BuildingDataButton.RaiseClick()
                Assert.Same(grid, form.CurrentView)
                Assert.False(form.IsDrawingView)
                ' With the grid current the form is no drawing view, so this start is not passed
                ' on: Started still holds the one entry from before.
                form.StartDrawingOperation(op)
                Assert.Single(host.Started)
                form.ManifoldDataButton.RaiseClick()
                Assert.Same(manifolds, form.CurrentView)
                form.PlanViewButton.RaiseClick()
                Assert.Same(plan, form.CurrentView)
            End Using
        End Sub

    End Class

End Namespace
