' Clears the current document's DisableAutoCalcs design setting and then starts a design update.
' The command is offered only while a document is open and auto calculations are disabled.
Imports Belderio.CAD.Application

Public Class ReEnableAutoCalculationsCommand
    Inherits CommandBase

    Public Sub New()
    End Sub

    Public Overrides Function CanExecute() As Boolean
        If App.AW.CurrentDocument IsNot Nothing Then
            If App.AW.CurrentDocument.DesignSettings.DisableAutoCalcs Then Return True
        End If
        Return False
    End Function

    Public Overrides Sub Execute()

        If App.AW.CurrentDocument IsNot Nothing Then
            App.AW.CurrentDocument.DesignSettings.DisableAutoCalcs = False
            ' The flag is cleared before BeginUpdateDesign so the update runs with auto
            ' calculations enabled.
            App.AW.BeginUpdateDesign()
        End If
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Re-enable Auto Calculations"
        End Get
    End Property

End Class
