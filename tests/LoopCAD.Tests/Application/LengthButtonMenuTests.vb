' Checks that a length menu passes typed text to its handler only when the template accepts it.
' With feet, format "0.0" and a range of 0 to 100 feet, "abc" and "500" are refused and never
' reach the handler, while "12.5" is delivered once as 12.5 feet.
Imports Belderio.CAD.Application
Imports Belderio.Units

Namespace Application

    <Collection("Workspace")>
    Public Class LengthButtonMenuTests

        <Fact>
        Public Sub Only_text_the_template_accepts_reaches_the_handler()
            Dim template As New MeasureInputTemplate(Of UnitLength)(UnitLength.Feet, "0.0")
            template.Min = 0 * UnitLength.Feet
            template.Max = 100 * UnitLength.Feet
            Dim got As New List(Of Measure(Of UnitLength))
            Dim menu As New LengthButtonMenu("Additional Length:", 2 * UnitLength.Feet, template, Sub(v) got.Add(v))
            Assert.Equal("2.0", CType(menu.Control, DevComponents.DotNetBar.TextBoxItem).TextBox.Text)
            Assert.False(menu.Enter("abc"))
            Assert.False(menu.Enter("500"))
            Assert.Empty(got)
            Assert.True(menu.Enter("12.5"))
            Assert.Equal(12.5, got.Single().ConvertTo(UnitLength.Feet), 6)
        End Sub

    End Class

End Namespace
