' Drives the measure text box and the grid cell helpers through one input template: feet, two
' decimals, limited to 0 to 100 ft. The text box is bound to a Pipe whose Length setter raises
' PropertyChanged, so both directions can be checked. CommitEntry parses and validates the typed
' text and writes it to the property, and a change to the property shows up as reformatted text.
' The static FormatMeasure and ParseMeasure grid helpers are checked with the same template.
Imports System.ComponentModel
Imports Belderio.UI
Imports Belderio.Units

Namespace Library

    Public Class MeasureControlTests

        Public Class Pipe
            Implements INotifyPropertyChanged

            ''' <summary>
            ''' Backing field for Length; it is only written through the setter, so every change
            ''' raises PropertyChanged.
            ''' </summary>
            Private m_Length As Measure(Of UnitLength)

            Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

            Public Property Length As Measure(Of UnitLength)
                Get
                    Return m_Length
                End Get
                Set(value As Measure(Of UnitLength))
                    m_Length = value
                    ' Raising the event is what lets the binding refresh the box when the test
                    ' later sets Length directly.
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Length)))
                End Set
            End Property
        End Class

        ''' <summary>
        ''' Builds a new template on each call, so no test changes another's limits. Min and Max are
        ''' what make "101" and "200" be refused.
        ''' </summary>
        Private Shared Function FeetTemplate() As MeasureInputTemplate(Of UnitLength)
            Dim template As New MeasureInputTemplate(Of UnitLength)(UnitLength.Feet, "0.00")
            template.Min = 0.0 * UnitLength.Feet
            template.Max = 100.0 * UnitLength.Feet
            Return template
        End Function

        <Fact>
        Public Sub TypedValuesWithAndWithoutUnitsReachTheBoundProperty()
            Dim pipe As New Pipe With {.Length = 2.0 * UnitLength.Feet}
            ' The box sits on a form so it has a binding context. AllowEmpty False makes an empty
            ' entry a refusal.
            Using form As New Form, box As New MeasureInputTextBox With {.AllowEmpty = False}
                form.Controls.Add(box)
                box.BindValue(pipe, "Length", FeetTemplate())
                ' Binding shows the current 2 ft in the template's "0.00" format.
                Assert.Equal("2.00", box.Text)
                Dim changes = 0
                AddHandler box.ValueChanged, Sub() changes += 1

                ' A number without a unit is read in the template's unit, feet.
                box.Text = "12"
                Assert.True(box.CommitEntry())
                Assert.Equal(12.0, pipe.Length.ConvertTo(UnitLength.Feet), 9)

                ' A typed unit is converted: 6 in is 0.5 ft, and the text is rewritten as "0.50"
                ' in feet.
                box.Text = "6 in"
                Assert.True(box.CommitEntry())
                Assert.Equal(0.5, pipe.Length.ConvertTo(UnitLength.Feet), 9)
                Assert.Equal("0.50", box.Text)
                ' ValueChanged fired once for each accepted entry.
                Assert.Equal(2, changes)

                ' Refused: not a length, beyond the limit, or empty where AllowEmpty is off.
                For Each typed In {"abc", "2 m²", "101", ""}
                    box.Text = typed
                    ' The typed text is the assertion message, so a failure names the input.
                    Assert.False(box.CommitEntry(), typed)
                    Assert.Equal(0.5, pipe.Length.ConvertTo(UnitLength.Feet), 9)
                    ' After a refused entry, the text goes back to the last accepted value.
                    Assert.Equal("0.50", box.Text)
                Next
                Assert.Equal(2, changes)

                ' A change made in the bound object is shown.
                pipe.Length = 3.0 * UnitLength.Meters
                ' 3 m is 3 / 0.3048 ≈ 9.84 ft, shown in the template's format.
                Assert.Equal((3.0 / 0.3048).ToString("0.00"), box.Text)

                ' After the binding is cleared, typing no longer writes into the object.
                box.DataBindings.Clear()
                box.Text = "1"
                Assert.True(box.CommitEntry())
                ' The commit still succeeds, but with the binding gone the pipe keeps its 3 m.
                Assert.Equal(3.0, pipe.Length.ConvertTo(UnitLength.Meters), 9)
            End Using
        End Sub

        <Fact>
        Public Sub GridCellsShowAndReadMeasuresThroughTheTemplate()
            Dim template = FeetTemplate()
            ' 18 in is shown in feet with the unit suffix: 18 / 12 = 1.50 ft.
            Assert.Equal("1.50 ft", MeasureDataViewCell.FormatMeasure(template, 18.0 * UnitLength.Inches))
            Assert.Equal(String.Empty, MeasureDataViewCell.FormatMeasure(template, Nothing))
            Dim parsed = CType(MeasureDataViewCell.ParseMeasure(template, "24 in"), Measure(Of UnitLength))
            Assert.Equal(2.0, parsed.ConvertTo(UnitLength.Feet), 9)
            ' Whitespace-only text parses to Nothing here, while the text box with AllowEmpty off
            ' refuses it.
            Assert.Null(MeasureDataViewCell.ParseMeasure(template, " "))
            ' Above the template's 100 ft Max, parsing throws, and the exception message is the
            ' template's ValidationText.
            Assert.Equal(template.ValidationText, Assert.Throws(Of ArgumentOutOfRangeException)(Function() MeasureDataViewCell.ParseMeasure(template, "200")).Message)
        End Sub

    End Class

End Namespace
