Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The view buttons of the main window: Plan View, 3D View and Split View go back to the last
    ''' drawing view shown with its plan, its 3D view or both; the data views show the building and
    ''' manifold grids, and Analysis lists the render views of the drawing view shown, each switched
    ''' on or off by a click.
    ''' </summary>
    Partial Public Class Desktop

        ''' <summary>The ID of the building data grid view.</summary>
        Public Const BuildingDataViewID As String = "BUILDINGGRID"
        ''' <summary>The ID of the manifold and circuit data grid view.</summary>
        Public Const ManifoldDataViewID As String = "MANIFOLDGRID"

        Private m_LastDrawingView As IViewInterface

        ''' <summary>The last view shown that shows the drawing, or Nothing.</summary>
        Public ReadOnly Property LastDrawingView As IViewInterface
            Get
                Return m_LastDrawingView
            End Get
        End Property

        ''' <summary>Notes the view shown when it shows the drawing.</summary>
        Private Sub NoteDrawingView(ByVal view As IViewInterface)
            If view IsNot Nothing AndAlso TypeOf view.Control Is IOperationHost Then m_LastDrawingView = view
        End Sub

        ''' <summary>Plan View: the last drawing view, its plan alone.</summary>
        Private Sub PlanView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PlanViewButton.Click
            ShowDrawingPanes(True, False)
        End Sub

        ''' <summary>3D View: the last drawing view, its 3D view alone.</summary>
        Private Sub View3D_Click(ByVal sender As Object, ByVal e As EventArgs) Handles View3DButton.Click
            ShowDrawingPanes(False, True)
        End Sub

        ''' <summary>Split View: the last drawing view, its plan and 3D view side by side.</summary>
        Private Sub SplitView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SplitViewButton.Click
            ShowDrawingPanes(True, True)
        End Sub

        ''' <summary>Shows the last drawing view (when another view shows) with the panes asked for.</summary>
        Private Sub ShowDrawingPanes(ByVal plan As Boolean, ByVal view3D As Boolean)
            If m_LastDrawingView Is Nothing Then Exit Sub
            If m_LastDrawingView IsNot m_CurrentView AndAlso Not ShowView(m_LastDrawingView) Then Exit Sub
            Dim drawing = TryCast(m_LastDrawingView.Control, DrawingForm)
            If drawing IsNot Nothing Then drawing.ShowPanes(plan, view3D)
            RefreshAnalysisMenu()
        End Sub

        Private ReadOnly m_DataViewItems As New Dictionary(Of IViewInterface, DevComponents.DotNetBar.ButtonItem)

        ''' <summary>
        ''' Adds a view of the project's data that the Data Views menu shows, not the step list (Back
        ''' and Next pass it by); the building and manifold grids show through the menu's own items.
        ''' </summary>
        Public Sub AddDataView(ByVal view As IViewInterface)
            m_Views.Add(view)
            If view.ID = BuildingDataViewID OrElse view.ID = ManifoldDataViewID Then Exit Sub
            Dim item As New DevComponents.DotNetBar.ButtonItem With {.Text = view.Title, .Tag = view}
            AddHandler item.Click, Sub() ShowView(view)
            m_DataViewItems.Add(view, item)
            Me.DataViewButton.SubItems.Add(item)
        End Sub

        ''' <summary>The Data Views menu lists the data views the project shows.</summary>
        Private Sub RefreshDataViewsMenu()
            For Each pair In m_DataViewItems
                pair.Value.Visible = App.AW.CurrentDocument IsNot Nothing AndAlso pair.Key.IsVisible
                pair.Value.Enabled = pair.Value.Visible AndAlso pair.Key.IsEnabled
                pair.Value.Checked = pair.Key Is m_CurrentView
            Next
        End Sub

        Private Sub BuildingData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BuildingDataButton.Click
            ShowViewByName(BuildingDataViewID)
        End Sub

        Private Sub ManifoldData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ManifoldDataButton.Click
            ShowViewByName(ManifoldDataViewID)
        End Sub

        ''' <summary>
        ''' The Analysis menu again: a checked item per render view of the drawing view shown (checked
        ''' while active); none without a drawing view. The view buttons offer the panes that view does not show.
        ''' </summary>
        Public Sub RefreshAnalysisMenu()
            Me.ViewsButton.SubItems.Clear()
            Dim drawingView = TryCast(m_CurrentView, DrawingViewBase)
            ' The view buttons offer the panes not shown: Split View shows once one pane shows alone.
            Dim plan = drawingView Is Nothing OrElse drawingView.ShowsPlan, view3D = drawingView Is Nothing OrElse drawingView.Shows3D
            Me.PlanViewButton.Visible = view3D
            Me.View3DButton.Visible = plan
            Me.SplitViewButton.Visible = Not (plan AndAlso view3D)
            Me.ViewsButton.Enabled = drawingView IsNot Nothing AndAlso drawingView.RenderingViews.Count > 0
            If drawingView Is Nothing Then Exit Sub
            For Each renderView As IRenderView In drawingView.RenderingViews
                Dim item As New DevComponents.DotNetBar.ButtonItem With {.Text = renderView.Name, .Tag = renderView, .Checked = ActiveOfKind(drawingView, renderView) IsNot Nothing}
                AddHandler item.Click, AddressOf AnalysisItem_Click
                Me.ViewsButton.SubItems.Add(item)
            Next
        End Sub

        Private Sub AnalysisItem_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim drawingView = TryCast(m_CurrentView, DrawingViewBase)
            If drawingView Is Nothing Then Exit Sub
            Dim renderView = CType(CType(sender, DevComponents.DotNetBar.BaseItem).Tag, IRenderView)
            Dim active = ActiveOfKind(drawingView, renderView)
            If active IsNot Nothing Then
                drawingView.ActiveRenderingViews.Remove(active)
            Else
                drawingView.ActiveRenderingViews.Add(renderView)
            End If
            drawingView.RefreshView()
            RefreshAnalysisMenu()
        End Sub

        ''' <summary>
        ''' The active render view of renderView's kind, or Nothing: a step may make its render views
        ''' anew each time they are listed, so they are told apart by kind.
        ''' </summary>
        Private Shared Function ActiveOfKind(ByVal drawingView As DrawingViewBase, ByVal renderView As IRenderView) As IRenderView
            Return drawingView.ActiveRenderingViews.Cast(Of IRenderView)().FirstOrDefault(Function(v) v.GetType() Is renderView.GetType())
        End Function
    End Class

End Namespace
