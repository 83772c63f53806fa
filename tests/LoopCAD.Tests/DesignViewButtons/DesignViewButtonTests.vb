Imports Belderio.CAD.Application
Imports Belderio.CAD.Rendering.Entities2D
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.RadiantRun

Namespace DesignViewButtons

    ''' <summary>System Design's view buttons.</summary>
    <Collection("Workspace")>
    Public Class DesignViewButtonTests

        ''' <summary>
        ''' Two rooms on a manifold, worked out, System Design shown: the Water Temperature button
        ''' draws the plan in that view at once (the rooms' estimated water temperature labels).
        ''' </summary>
        <Fact>
        Public Sub A_view_button_redraws_the_plan_in_that_view()
            RadiantRunTests.WithTwoRoomDesign(
                Sub(form, doc)
                    Dim designStep = form.Views.OfType(Of RadiantDesignStep)().First(Function(v) v.GetType() Is GetType(RadiantDesignStep))
                    Assert.True(form.ShowView(designStep))
                    LoopCADAddOnBase.RadiantCalculations.FullCalculation()
                    Dim palette As IToolPalette = designStep.ToolPalettes.OfType(Of RadiantDesignToolPalette)().Single()
                    Dim texts = Function() designStep.CADTool.Entities.OfType(Of CADText)().Count(Function(t) t.Text.Contains("Est Avg Water Temp"))
                    Assert.Equal(0, texts())
                    palette.Control.Controls.OfType(Of DevComponents.DotNetBar.ItemPanel)().Single().Items.OfType(Of DevComponents.DotNetBar.ButtonItem)().Single(Function(b) b.Text.Trim() = "Water Temperature").RaiseClick()
                    Assert.Equal(2, texts())
                End Sub)
        End Sub

    End Class

End Namespace
