Imports Belderio.LoopCAD
Imports LoopCAD.Tests.LoopCAD

Namespace CalculatorInputGrid

    ''' <summary>The Radiant Heating Calculator's input grid shows the inputs it calculates with.</summary>
    <Collection("Workspace")>
    Public Class CalculatorInputGridTests

        ' The rows of the control's pixels on the screen.
        Private Shared Function OnScreen(ByVal c As Control) As String()
            Using b As New Bitmap(c.Width, c.Height), g As Graphics = Graphics.FromImage(b)
                g.CopyFromScreen(c.PointToScreen(Point.Empty), Point.Empty, c.Size)
                Return Enumerable.Range(0, b.Height).Select(Function(y) String.Join(",", Enumerable.Range(0, b.Width).Select(Function(x) b.GetPixel(x, y).ToArgb()))).ToArray()
            End Using
        End Function

        ''' <summary>
        ''' Tools > Radiant Heating Calculator, 500 typed in the Area box and Enter: the input grid on the
        ''' screen is as it draws afresh (CircuitLength 100 ft, not the 200 ft of 1,000 ft²).
        ''' </summary>
        <Fact>
        Public Sub The_input_grid_shows_the_circuit_length_a_typed_area_gives()
            WithStartedProgram(Of NoSaveDesktop)(
                Sub(form, addOn)
                    WhenShown(Of RadiantHeatingCalculationDialog)(
                        Sub() Call New RadiantHeatingCalculatorCommand().Execute(),
                        Sub(calculator)
                            calculator.Location = Point.Empty
                            System.Windows.Forms.Application.DoEvents()
                            Dim grid = CType(calculator.Controls.OfType(Of SplitContainer)().Single().Panel1.Controls(0), PropertyGrid)
                            Assert.Equal("Area", grid.SelectedGridItem.Label)
                            Dim box = AllControls(grid).OfType(Of TextBox)().Single(Function(t) t.Visible)
                            box.Text = "500"
                            box.PreProcessMessage(Message.Create(box.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero))
                            System.Windows.Forms.Application.DoEvents()
                            Assert.Equal(100.0, calculator.Inputs.CircuitLength.ConvertTo(Belderio.Units.UnitLength.Feet), 6)
                            Dim shown = OnScreen(grid)
                            For Each c In AllControls(grid)
                                c.Invalidate()
                            Next
                            System.Windows.Forms.Application.DoEvents()
                            Dim fresh = OnScreen(grid)
                            Assert.Empty(Enumerable.Range(0, shown.Length).Where(Function(y) shown(y) <> fresh(y)).Select(Function(y) $"row {y} differs"))
                        End Sub)
                End Sub)
        End Sub

    End Class

End Namespace
