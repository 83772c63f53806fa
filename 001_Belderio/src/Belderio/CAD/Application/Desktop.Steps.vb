Namespace Belderio.CAD.Application

    ''' <summary>The step a new document opens on.</summary>
    Partial Public Class Desktop

        ''' <summary>Shows the first step of the step list that can be shown; False when none can.</summary>
        Public Function ShowDefaultStep() As Boolean
            For Each view As IViewInterface In m_Views
                If ShowView(view) Then Return True
            Next
            Return False
        End Function

    End Class

End Namespace
