' Labels each pipe with its flow rate, total head loss and fitting head loss. Only
' AfterRenderEntity does any work. The other hooks are empty, so this view adds no fills, legend
' or drawing-level text.
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.CAD.Rendering
Imports Belderio.CAD.Geometry
Imports Belderio.Heatloss.UI

Public Class SupplyReturnDetailsView
    Implements IRenderView

    Private ReadOnly Property Name As String Implements IRenderView.Name
        Get
            Return "Supply / Return Details"
        End Get
    End Property

    Public Sub BeforeRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.BeforeRenderEntity

    End Sub

    Public Sub AfterRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.AfterRenderEntity

        If TypeOf entity Is Pipe Then

            Dim pipe As Pipe = CType(entity, Pipe)

            ' Flow and both losses are formatted with units by the shared input templates. Fitting
            ' loss uses the same pressure template as total loss, so the two lines read in one
            ' unit.
            Dim flowrateText As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitFlowTemplate.ValueUnitsText(pipe.FlowRate)
            Dim totalHeadLossText As String = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueUnitsText(pipe.TotalHeadloss)
            Dim totalFittingLossText As String = LoopCADAddOnBase.MeasureInputTemplates.PressureTemplate.ValueUnitsText(pipe.FittingHeadloss)

            ' Lines are joined with vbCrLf: flow first, then "Total:" and "Fittings:" with no
            ' space before the value.
            Dim textStr As String = flowrateText

            textStr += vbCrLf

            textStr += "Total:" + totalHeadLossText

            textStr += vbCrLf

            textStr += "Fittings:" + totalFittingLossText

            Dim pt As PointG = pipe.Path.PointAlongPath(pipe.Path.ApproximateLength / 2)

            ' The text is anchored at half the path's approximate length, so it sits midway along
            ' the run even when the path bends. It is left-aligned from that point at size 12.
            Dim cadText1 As New CADText(pipe.Path.PointAlongPath(pipe.Path.ApproximateLength / 2).ToPointF, textStr, 12, ContentAlignment.MiddleLeft, "Arial", FontStyle.Regular)
            renderlist.Add(cadText1)
        End If

    End Sub

    Public Sub BeforeRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.BeforeRenderDrawing

    End Sub

    Public Sub AfterRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As CAD.Rendering.EntityList2D) Implements IRenderView.AfterRenderDrawing

    End Sub

    Public Sub BeforePaint(renderer As CAD.ViewRenderer) Implements IRenderView.BeforePaint

    End Sub

    Public Sub AfterPaint(renderer As CAD.ViewRenderer) Implements IRenderView.AfterPaint

    End Sub

    Public Function IsEntityVisible(entity As CAD.Document.DrawingEntities.CADEntity) As Object Implements IRenderView.IsEntityVisible

    End Function
End Class
