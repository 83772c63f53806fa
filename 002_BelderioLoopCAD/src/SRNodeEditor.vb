' Supplies editing behaviour for a pipe network node: a tooltip naming its fitting, a context menu
' to show or hide labels and to remove a two-pipe coupler, and a selection outline drawn around
' its rendered lines. Removing a coupler is gated by GetCanDeleteLoops and carried out by joining
' the node's two pipes inside one transaction, reached from both the menu and Delete. Grip points,
' drag entities and snaps are all empty, and the move, rotate and apply overrides do nothing, so
' this editor never moves the node.
Option Explicit On

Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application
Imports Belderio.CAD.Application.Snap
Imports Belderio.CAD.Document

''' <summary>
''' Editor for PipeNetworkNodeEntity
''' </summary>
Public Class SRNodeEditor
    Inherits EntityEditor

#Region "Fields"


    Private ReadOnly entity As PipeNetworkNodeEntity
#End Region

#Region "Constructor"

    Public Sub New(node As PipeNetworkNodeEntity)
        entity = node
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property GripPoints As EditorThingCollection
        Get
            Return New EditorThingCollection
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipData As UI.ToolTipData
        Get
            Dim ttd = MyBase.ToolTipData

            ' A recognised fitting object supplies its own description; any other data falls back
            ' to the node's custom description text.
            If TypeOf entity.Data Is Radiant.Fittings.Fitting Then
                Dim f As Radiant.Fittings.Fitting = CType(entity.Data, Radiant.Fittings.Fitting)
                ttd.PropertyList.Add("Fitting:", f.Description)

            Else
                ttd.PropertyList.Add("Fitting:", entity.CustomFittingDescription)
            End If

            return ttd
        End Get
    End Property

#End Region


#Region " Rendering "


    Private Sub ShowLabel()
        ' Turns on tee labels for the whole document, not just this node, then raises a refresh so
        ' the change appears.
        entity.Document.PlumbingDefaults.RenderingSettings.ShowTeeLabels = True

        RaiseRefreshEvent()
    End Sub

    Private Sub DeleteCoupler()
        ' Only a node joining exactly two paths counts as a coupler; nodes of any other degree are
        ' left untouched.
        If entity.Degree = 2 Then
            ' The join runs inside one named transaction; when CanExecute is false the transaction
            ' is still committed, with no change made.
            App.AW.BeginTransaction("Delete Coupler")

            Dim sel As New EntityCollection
            sel.Add(entity.AllPaths(0))
            sel.Add(entity.AllPaths(1))

            Dim cmd As New JoinTwoPipeSegments(sel)
            If cmd.CanExecute Then
                cmd.Execute()
            End If

            App.AW.CommitTransaction()
        End If
    End Sub

    Protected Overrides Function CreatePopup() As MenuItemCollection
        Dim c = New MenuItemCollection

        c = MyBase.CreatePopup()

        ' With labels enabled document-wide the item toggles this node's label, with them disabled
        ' it offers to enable them globally, and a node without a label gets neither item.
        If entity.Label IsNot Nothing And entity.Document.PlumbingDefaults.RenderingSettings.ShowTeeLabels Then
            If entity.Label.Visible Then
                c.Add(New EntityHideLabelCommand)
            Else
                c.Add(New EntityShowLabelCommand)
            End If
        ElseIf entity.Label IsNot Nothing AndAlso entity.Document.PlumbingDefaults.RenderingSettings.ShowTeeLabels = False Then
            c.Add(New CommandRouter("Show Fitting Labels", AddressOf ShowLabel))
        End If

        ' GetCanDeleteLoops returns Nothing when deletion is not allowed, and CBool turns that
        ' into False.
        If CBool(GetCanDeleteLoops()) Then
            c.Add(New CommandRouter("Delete", AddressOf DeleteCoupler))
        End If

        Return c

    End Function


    ''' <summary>
    ''' True only for a degree-2 node whose two paths are pipes with the same tube type, or are both
    ''' auto-sized in the same tube family. If a path is not a Pipe, the cast throws, the exception
    ''' is swallowed and the result stays unset. For example, two auto-sized pipes of one family
    ''' with different tube types qualify, while one auto-sized and one fixed pipe with different
    ''' types do not.
    ''' </summary>
    Private Function GetCanDeleteLoops()

        If entity.Degree = 2 Then
            Dim canDelete = False
            Try
                Dim RisePipe1 As Pipe = CType(entity.AllPaths(0), Pipe)
                Dim RisePipe2 As Pipe = CType(entity.AllPaths(1), Pipe)

                If RisePipe1.TubeTypeID = RisePipe2.TubeTypeID Or (RisePipe1.AutoSize = True And RisePipe2.AutoSize = True And RisePipe1.TubeFamilyID = RisePipe2.TubeFamilyID) Then canDelete = True

            Catch
            End Try

            If canDelete = True Then
                Return True
            End If
        End If
    End Function

    Public Overrides Sub Render(renderer As Belderio.CAD.ViewRenderer)
        MyBase.Render(renderer)

        If entity.Document IsNot Nothing Then
            renderer.SetPen(Color.Blue, 3)

            Dim el As New Belderio.CAD.Rendering.EntityList2D()

            ' Renders the node as if selected into a scratch list and keeps only its lines, so
            ' their extent can be measured.
            entity.DoRender2D(el, EntityRenderingContext.Selected)

            el = el.FilterToLinesOnly


            If entity.BoundingPolygon IsNot Nothing Then

                Dim poly As Polygon = entity.BoundingPolygon
                ' The lines' rectangle replaces the entity polygon only when it has both width and
                ' height; a single straight segment, with zero width or height, keeps the bounding
                ' polygon.
                If el.BoundingRectangle.Width > 0 And el.BoundingRectangle.Height > 0 Then
                    poly = New RectangleG(el.BoundingRectangle).Polygon
                End If

                ' Inflating by 4 pushes the outline outside the node's own drawn lines.
                el.AddLines(poly.InflatePolygon(4).EdgeVectors)

                Dim lineRenderer As New EntityRenderer(renderer)
                el.Render2D(lineRenderer, 0, 0, 1, 1, 0)

            End If

        End If


    End Sub

    Public Overrides Sub Render3D()

    End Sub

#End Region

#Region "Transform methods"

    Public Overrides Sub [Delete]()
        ' Acts only when this node is the sole selection, so deleting several objects at once
        ' never joins pipes through this path.
        If entity.Document.SelectedObjects.Count = 1 Then
            If GetCanDeleteLoops() = True Then
                DeleteCoupler()
            End If
        End If
    End Sub

    Public Overrides Sub MoveGripPoint(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG, SnapResult As SnapResult)
    End Sub

    Public Overrides Sub Translate(deltaX As Double, deltaY As Double, deltaZ As Double, SnapResult As SnapResult)
    End Sub

    Public Overrides Sub Rotate(basePoint As PointG, angleDegrees As Double)
    End Sub

    Public Overrides Sub Apply()
    End Sub

    Public Overrides Function GetDragEntities() As DragObjectsCollection
        Return New DragObjectsCollection
    End Function

    Public Overrides Function GetTranslateSnap(deltaX As Double, deltaY As Double, deltaZ As Double, dragPoint As PointG) As SnapResult
        Return Nothing
    End Function

    Public Overrides Function GetGripPointSnap(gripPoint As GripPoint, startPoint As PointG, newPoint As PointG) As SnapResult
        Return Nothing
    End Function

#End Region

End Class
