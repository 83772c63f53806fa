' Checks that the quote settings dialog fills its fields from the settings it is given and keeps
' the maker's comments read-only. It writes typed fields back to the settings only when OK is
' clicked. Disposing the dialog without OK leaves the settings unchanged.
Imports Belderio.LoopCAD
Imports Belderio.Quotation

Namespace LoopCAD

    ''' <summary>The quote settings dialog writes its fields back only on OK; the maker's comments are not editable.</summary>
    Public Class ProjQuoteSettingDialogTests

        <Fact>
        Public Sub Ok_WritesTheFieldsBack_WhileClosingWithoutOkLeavesTheSettings()
            Dim settings As New QuoteSettings With {.Terms = "Net 30", .ReadOnlyOEMComments = "Maker's note"}

            Using dialog As New ProjQuoteSettingDialog(settings)
                Assert.Equal("Net 30", dialog.TermsTextBox.Text)
                Assert.True(dialog.OEMCommentsTextBox.ReadOnly)
                dialog.TermsTextBox.Text = "Net 60"
            End Using
            Assert.Equal("Net 30", settings.Terms)

            Using dialog As New ProjQuoteSettingDialog(settings)
                dialog.TermsTextBox.Text = "Net 60"
                dialog.ValidForTextBox.Text = "30 days"
                ' The dialog is shown first, because a button's PerformClick raises no click while
                ' its form is hidden.
                dialog.Show()
                dialog.OKButton.PerformClick()
                Assert.Equal(DialogResult.OK, dialog.DialogResult)
            End Using
            Assert.Equal("Net 60", settings.Terms)
            Assert.Equal("30 days", settings.ValidFor)
            Assert.Equal("Maker's note", settings.ReadOnlyOEMComments)
        End Sub

    End Class

End Namespace
