' Builds a circuit bend table for the current document and shows it as HTML in a form that is
' disposed once ShowHTML returns.
Imports Belderio.CAD
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application
Public Class CountCircuitBendsCommand : Inherits CommandBase
    Public Overrides ReadOnly Property Text As String
        Get
            Return "Count Circuit Bends"
        End Get
    End Property

    Public Overrides Sub Execute()
        If Me.CanExecute() Then
            Dim HTML As String = CircuitTurnCounter.TableReport(App.AW.CurrentDocument()).ToHtml()
            Using Form As New HTMLForm
                Form.ShowHTML(HTML, "Circuit Bend Report")
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Only an open kit document that is not a radiant quick design qualifies. Execute checks this
    ''' again, so invoking it otherwise does nothing.
    ''' </summary>
    Public Overrides Function CanExecute() As Boolean
        Return ((Not App.AW.CurrentDocument Is Nothing AndAlso Not App.AW.CurrentDocument.RadiantQuickDesign) AndAlso
               App.AW.CurrentDocument.DocumentType = CAD.Document.DocumentType.KIT)
    End Function
End Class
