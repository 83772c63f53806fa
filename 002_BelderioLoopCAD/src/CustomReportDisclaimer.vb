Imports Belderio.CAD.Application

''' <summary>
''' The disclaimer the user wrote for the current project's reports, printed before the program's
''' own disclaimers.
''' </summary>
Public Module CustomReportDisclaimer

    ''' <summary>The current project's disclaimer; empty without a project.</summary>
    Public ReadOnly Property Disclaimer As String
        Get
            If App.AW.CurrentDocument Is Nothing Then Return String.Empty
            Return If(App.AW.CurrentDocument.Disclaimer, String.Empty)
        End Get
    End Property

End Module
