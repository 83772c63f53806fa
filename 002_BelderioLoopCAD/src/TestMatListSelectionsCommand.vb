Imports Belderio.CAD.Application

''' <summary>
''' Test command of prototype mode: opens TestMatListSelections on the current project's
''' quotation, so each product of the materials list shows where and why it was added.
''' </summary>
Public Class TestMatListSelectionsCommand
    Inherits CommandBase

    ''' <summary>Only with an open project.</summary>
    Public Overrides Function CanExecute() As Boolean
        Return App.AW.CurrentDocument IsNot Nothing
    End Function

    ''' <summary>Shows the form, modeless, on the current quotation.</summary>
    Public Overrides Sub Execute()
        Dim form As New TestMatListSelections
        form.init(App.AW.CurrentDocument.Quotation)
        form.Show()
    End Sub

    ''' <summary>The menu text.</summary>
    Public Overrides ReadOnly Property Text As String
        Get
            Return "Test Mat List Selections"
        End Get
    End Property
End Class
