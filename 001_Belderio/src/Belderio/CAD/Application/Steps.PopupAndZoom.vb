Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Application

    Partial Public Class ApplicationWorkspaceClass

        ''' <summary>Pops ready-made menu items up at point (screen). An open popup is closed first.</summary>
        Public Sub ShowPopup(ByVal items As List(Of DevComponents.DotNetBar.BaseItem), ByVal point As System.Drawing.Point)
            HidePopup()
            m_PopupItems = New MenuItemCollection
            m_Popup = New DevComponents.DotNetBar.ButtonItem
            For Each item In items
                m_Popup.SubItems.Add(item)
            Next
            m_Popup.Popup(point)
        End Sub

    End Class

    ''' <summary>Zooms the drawing view to the selected entities.</summary>
    Public Class ZoomSelectedCommand
        Inherits CommandBase

        Public Overrides ReadOnly Property Text As String
            Get
                Return "Zoom Selected"
            End Get
        End Property

        Public Overrides Function CanExecute() As Boolean
            Return App.AW.CurrentDocument IsNot Nothing AndAlso App.AW.CurrentDocument.SelectedObjects IsNot Nothing AndAlso
                App.AW.CurrentDocument.SelectedObjects.Count > 0 AndAlso TypeOf App.AW.CurrentView Is DrawingViewBase
        End Function

        ''' <summary>Fits the plan rectangle round the selected entities into the view.</summary>
        Public Overrides Sub Execute()
            If Not CanExecute() Then Exit Sub
            Dim r = RectangleF.Empty
            For Each e As CADEntity In App.AW.CurrentDocument.SelectedObjects
                Dim b = e.PlanBounds
                If b.IsEmpty AndAlso b.Location.IsEmpty Then Continue For
                r = If(r.IsEmpty AndAlso r.Location.IsEmpty, b, RectangleF.Union(r, b))
            Next
            If r.Width <= 0 AndAlso r.Height <= 0 Then r.Inflate(12, 12)
            Dim view = DirectCast(App.AW.CurrentView, DrawingViewBase)
            view.CADTool.ZoomExtents(r)
            view.CADTool.Invalidate()
        End Sub

    End Class

End Namespace

Namespace Belderio.CAD.Document

    Partial Public Class CADLayer

        ''' <summary>How strongly the layer's entities keep their colour while the layer is disabled (1 full colour, 0 white).</summary>
        Public Property DisabledFadeFactor As Double = 0.5

    End Class

End Namespace
