' Relabels each radiant floor room with the ISO 11855 calculation method chosen for its panel,
' plus its heating and cooling KH values converted to SI U-value units. Only BeforeRenderEntity
' does any work. Every other IRenderView hook is empty, and every entity is reported visible. The
' label is overwritten on every render pass, so it tracks the room's current panel structure, tube
' type, average spacing and floor covering.
Imports Belderio.CAD
Imports Belderio.CAD.Application.App
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Rendering
Imports Belderio.Units

Public Class KHCoolingView
    Implements Belderio.CAD.Application.IRenderView

    Public Sub AfterRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.AfterRenderEntity

    End Sub

    Public Sub BeforeRenderEntity(entity As CAD.Document.DrawingEntities.CADEntity, renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderEntity
        ' Only rooms are relabelled; other entities pass through untouched.
        If TypeOf entity Is Room Then
            Dim rm = CType(entity, Room)
            If rm.IsRadiantConditioned Then
                If rm.FloorRadiantPanel IsNot Nothing Then
                    Dim fcl As New Radiant.ISO11855.FloorCalculations()
                    ' One tube type, panel structure and average spacing feed the method selection
                    ' and both KH calculations, so all label lines describe the same
                    ' configuration.
                    Dim tbtype = LoopCADAddOnBase.RadiantProvider.SafeGetTubeType(rm.FloorRadiantPanel.ActualTubeTypeID)
                    ' The method line assigns the label and so clears any earlier text; the KH
                    ' lines below append to it. A Type A room that both heats and cools ends up
                    ' with three lines: "Type A", "KH_Heat = …" and "KH_Cool = …".
                    Select Case Radiant.ISO11855.FloorCalculations.FloorCalculationMethod(rm.FloorRadiantPanel.RadiantPanel.PanelStructure, tbtype, rm.FloorRadiantPanel.TubeSpacingAverage)
                        Case Radiant.ISO11855.ISO11855PanelCalculations.ISO1855CalculationMethod.Egrade
                            rm.Label.Text = "Type E" & vbCrLf
                        Case Radiant.ISO11855.ISO11855PanelCalculations.ISO1855CalculationMethod.Agrade
                            rm.Label.Text = "Type A" & vbCrLf
                        Case Else
                            rm.Label.Text = "Error" & vbCrLf
                    End Select

                    If rm.IsRadiantHeating Then
                        ' The floor covering's Rv also enters the calculation. The "#.000" format
                        ' drops a leading zero, so 0.512 shows as ".512".
                        Dim heatkh As Double = fcl.KH_Heating(rm.FloorRadiantPanel.RadiantPanel.PanelStructure, tbtype, rm.FloorRadiantPanel.TubeSpacingAverage, rm.FloorCovering.Rv).ConvertTo(UnitUValue.USI)
                        rm.Label.Text &= "KH_Heat = " & heatkh.ToString("#.000") & vbCrLf
                    End If
                    If rm.IsRadiantCooling Then
                        Dim coolkh = fcl.KH_Cooling(rm.FloorRadiantPanel.RadiantPanel.PanelStructure, tbtype, rm.FloorRadiantPanel.TubeSpacingAverage, rm.FloorCovering.Rv).ConvertTo(UnitUValue.USI)
                        ' No line break follows, because the cooling value is the last line
                        ' written.
                        rm.Label.Text &= "KH_Cool = " & coolkh.ToString("#.000")
                    End If
                Else
                    ' Reached when the room is radiant conditioned but has no floor radiant panel.
                    ' The whole label is replaced.
                    rm.Label.Text = "Not Radiant conditioned"
                End If
            Else
                ' Reached for every room that is not radiant conditioned, whatever its panel.
                rm.Label.Text = "Not Radiant Cooled"
            End If
        End If

    End Sub
    Private ReadOnly Property Name As String Implements CAD.Application.IRenderView.Name
        Get
            Return "KH Cooling"
        End Get
    End Property

    Public Sub AfterRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.AfterRenderDrawing

    End Sub

    Public Sub BeforeRenderDrawing(drawing As CAD.Document.CADDrawing, renderlist As CAD.Rendering.EntityList2D) Implements CAD.Application.IRenderView.BeforeRenderDrawing

    End Sub

    Public Function IsEntityVisible(entity As CADEntity) As Object Implements CAD.Application.IRenderView.IsEntityVisible
        Return True
    End Function

    Public Sub AfterPaint(renderer As ViewRenderer) Implements CAD.Application.IRenderView.AfterPaint

    End Sub

    Public Sub BeforePaint(renderer As ViewRenderer) Implements CAD.Application.IRenderView.BeforePaint

    End Sub
End Class
