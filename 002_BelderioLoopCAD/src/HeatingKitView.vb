Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Rendering.Entities2D

''' <summary>
''' Display mode that shows the heating kit each manifold makes up: beside every manifold of the
''' floorplan, its number of circuits and the total tubing of those circuits.
''' </summary>
Public Class HeatingKitView
    Implements IRenderView

    Public ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Heating Kit View"
        End Get
    End Property

    Public Sub BeforeRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.BeforeRenderDrawing
    End Sub

    ''' <summary>Writes each manifold's kit (circuits and tubing) below the manifold.</summary>
    Public Sub AfterRenderDrawing(drawing As CADDrawing, renderlist As EntityList2D) Implements IRenderView.AfterRenderDrawing
        Dim fpd = TryCast(drawing, FloorplanDrawing)
        If fpd Is Nothing Then Return
        renderlist.Add(New CADPenStyle(System.Drawing.Color.DarkBlue, 1))
        For Each manifold As Manifold In fpd.Manifolds
            If manifold.Point Is Nothing Then Continue For
            Dim text = manifold.FullName & vbCrLf & manifold.NumberOfCircuits & " circuits" & vbCrLf &
                App.AW.MeasureDisplayTemplates.LongLengthTemplate.ValueUnitsText(manifold.TotalLengthOfCircuits) & " tubing"
            renderlist.Add(New CADText(manifold.Point.ToPointF, text, 6, System.Drawing.ContentAlignment.TopCenter, "Arial", System.Drawing.FontStyle.Regular))
        Next
    End Sub

    Public Sub BeforeRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.BeforeRenderEntity
    End Sub

    Public Sub AfterRenderEntity(entity As CADEntity, renderlist As EntityList2D) Implements IRenderView.AfterRenderEntity
    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements IRenderView.BeforePaint
    End Sub

    Public Sub AfterPaint(renderer As ViewRenderer) Implements IRenderView.AfterPaint
    End Sub

    ''' <summary>Every entity is drawn as usual.</summary>
    Public Function IsEntityVisible(entity As CADEntity) As Object Implements IRenderView.IsEntityVisible
        Return True
    End Function

End Class
