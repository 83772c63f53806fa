Imports Belderio.CAD.Document

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' The floor plan tabs under the drawing: one tab per floorplan of the project; a tab chosen
    ''' makes its floorplan the current one (the one drawn on), a double click shows its properties.
    ''' </summary>
    Partial Public Class DrawingForm

        Private m_TabbedFloorplans As New List(Of Object)
        Private m_FillingTabs As Boolean

        ''' <summary>Fills the tabs again when the project's floorplans, their names or the current one changed.</summary>
        Public Sub RefreshFloorplanTabs()
            Dim doc = App.AW.CurrentDocument
            Dim shown As New List(Of Object)
            If doc IsNot Nothing Then
                For Each plan As FloorplanDrawing In doc.Floorplans
                    shown.Add(plan)
                    shown.Add(plan.Name)
                Next
                shown.Add(doc.CurrentFloorplan)
            End If
            If shown.SequenceEqual(m_TabbedFloorplans) Then Exit Sub
            m_TabbedFloorplans = shown
            m_FillingTabs = True
            Try
                Me.FloorplanTabStrip.Tabs.Clear()
                If doc Is Nothing Then Exit Sub
                For Each plan As FloorplanDrawing In doc.Floorplans
                    Dim tab As New DevComponents.DotNetBar.TabItem With {.Text = plan.Name, .Tag = plan}
                    Me.FloorplanTabStrip.Tabs.Add(tab)
                    If plan Is doc.CurrentFloorplan Then Me.FloorplanTabStrip.SelectedTab = tab
                Next
            Finally
                m_FillingTabs = False
            End Try
        End Sub

        ''' <summary>The floorplan of the tab chosen becomes the current one, and the view draws it.</summary>
        Private Sub FloorplanTabStrip_SelectedTabChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FloorplanTabStrip.SelectedTabChanged
            If m_FillingTabs OrElse Me.FloorplanTabStrip.SelectedTab Is Nothing OrElse App.AW.CurrentDocument Is Nothing Then Exit Sub
            App.AW.CurrentDocument.CurrentFloorplan = CType(Me.FloorplanTabStrip.SelectedTab.Tag, FloorplanDrawing)
            If App.AW.MainForm IsNot Nothing AndAlso App.AW.MainForm.CurrentView IsNot Nothing Then App.AW.MainForm.CurrentView.RefreshView()
        End Sub

        ''' <summary>A double click on a tab shows its floorplan's properties.</summary>
        Private Sub FloorplanTabStrip_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles FloorplanTabStrip.MouseDoubleClick
            If Me.FloorplanTabStrip.SelectedTab Is Nothing OrElse App.AW.MainForm Is Nothing Then Exit Sub
            App.AW.MainForm.ShowFloorplanProperties(CType(Me.FloorplanTabStrip.SelectedTab.Tag, FloorplanDrawing))
            If App.AW.MainForm.CurrentView IsNot Nothing Then App.AW.MainForm.CurrentView.RefreshView()
        End Sub

    End Class

    Partial Public Class Desktop
        ''' <summary>Shows a floorplan's properties (from its tab); a program shows its own dialog by overriding this.</summary>
        Public Overridable Sub ShowFloorplanProperties(ByVal floorplan As FloorplanDrawing)
        End Sub
    End Class

End Namespace
