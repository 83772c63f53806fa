Imports System.ComponentModel
Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace GridFont

    ''' <summary>The calculator's and the snow melt area's property grids draw their values whole.</summary>
    <Collection("Workspace")>
    Public Class GridFontTests

        ' The text's ink drawn as Mono's grid draws a value: no wrap, in a box height px tall, 2 px down.
        Private Shared Function Ink(ByVal font As Font, ByVal text As String, ByVal height As Integer) As String
            Using b As New Bitmap(300, 60), g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.White)
                g.DrawString(text, font, Brushes.Black, New RectangleF(0, 2, 300, height), New StringFormat(StringFormatFlags.NoWrap))
                Return String.Concat(From y In Enumerable.Range(0, 60) From x In Enumerable.Range(0, 300) Select If(b.GetPixel(x, y).R < 255, "#", "."))
            End Using
        End Function

        ''' <summary>
        ''' The Radiant Heating Calculator's default loads ("20,642 Btu/h", "1.00 US gpm") drawn in its
        ''' grid's font and in the snow melt property control's grid font lose no ink to Mono's value
        ''' box (Font.Height - 1 px tall): the comma keeps its tail, g its hook.
        ''' </summary>
        <Fact>
        Public Sub The_calculators_and_snow_melt_grids_draw_the_loads_whole()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    Using calculator As New RadiantHeatingCalculationDialog, snowMelt As New SnowMeltPropertyControl
                        calculator.Init()
                        calculator.Calculate()
                        Dim outputs = TypeDescriptor.GetProperties(calculator.Outputs)
                        Dim text = $"{outputs("HeatingLoad").GetValue(calculator.Outputs)} {outputs("CircuitFlow").GetValue(calculator.Outputs)}"
                        Assert.Equal("20,642 Btu/h 1.00 US gpm", text)
                        Dim grids = {calculator.Controls.OfType(Of SplitContainer)().Single().Panel2.Controls(0), snowMelt.GeneralTabPage.Controls(0)}
                        For Each grid As PropertyGrid In grids
                            Assert.Equal(Ink(grid.Font, text, grid.Font.Height * 2), Ink(grid.Font, text, grid.Font.Height - 1))
                        Next
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
