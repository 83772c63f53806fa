' Implements a render view that, after each wall is rendered, adds dark blue text at both wall
' endpoints giving how many walls the node at that end holds. Only AfterRenderEntity adds
' anything. Every other hook is empty, and IsEntityVisible returns True for any entity.
Imports Belderio.CAD
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Imports Belderio.CAD.Rendering

''' <summary>
''' Labels both ends of every wall with the number of walls attached to the node at that end.
''' </summary>
Public Class WallVectorView
    Implements IRenderView

#Region " after render"


    Public Sub AfterRenderEntity(ByVal entity As Document.DrawingEntities.CADEntity, ByVal renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.AfterRenderEntity

        ' Any entity that is not a wall passes through with nothing added to the render list.
        If TypeOf entity Is Wall Then

            Dim w As Wall = CType(entity, Wall)

            ' The brush style is queued ahead of the two text entries, so in list order the dark
            ' blue brush comes before both labels.
            renderlist.Add(New CAD.Rendering.Entities2D.CADBrushStyle(Color.DarkBlue))
            ' Point1 pairs with Node1 and Point2 with Node2. A node shared by several walls has
            ' its count drawn once per wall at the same spot.
            renderlist.Add(New CAD.Rendering.Entities2D.CADText(w.Vector.Point1.ToPointF, w.Node1.Walls.Count, 3.0, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Regular))
            ' Middle-center alignment at height 3.0 centers each count on its endpoint, so the
            ' numbers sit on the wall ends rather than beside them.
            renderlist.Add(New CAD.Rendering.Entities2D.CADText(w.Vector.Point2.ToPointF, w.Node2.Walls.Count, 3.0, ContentAlignment.MiddleCenter, "ARIAL", FontStyle.Regular))

        End If

    End Sub

#End Region

#Region " before render"

    ''' <summary>
    ''' Nothing is done before an entity renders; the labels are added only after it.
    ''' </summary>
    Public Sub BeforeRenderEntity(ByVal entity As CADEntity, ByVal renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub

#End Region

#Region "Name"
    ''' <summary>
    ''' The property is private, so this display name is reachable only through the IRenderView
    ''' interface.
    ''' </summary>
    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Wall Vector View"
        End Get
    End Property
#End Region

#Region " is entity visible"

    ''' <summary>
    ''' Returns True for every entity, so this view hides nothing.
    ''' </summary>
    Public Function IsEntityVisible(ByVal entity As Document.DrawingEntities.CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

#End Region

#Region " before / after render drawing"

    Public Sub AfterRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D) Implements CAD.Application.IRenderView.AfterRenderDrawing
    End Sub

    Public Sub BeforeRenderDrawing(ByVal drawing As CADDrawing, ByVal renderlist As EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderDrawing
    End Sub
#End Region

#Region " before / after render paint"

    Public Sub AfterPaint(ByVal renderer As ViewRenderer) Implements IRenderView.AfterPaint
    End Sub

    Public Sub BeforePaint(ByVal renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

#End Region


End Class
