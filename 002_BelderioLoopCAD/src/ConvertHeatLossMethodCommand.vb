''' <summary>
''' Opens the heat loss method conversion dialog for the current document. CanExecute enables it
''' only when a document is open and is not a snow melt project. It also requires either that the
''' heat loss method matches the CSA source or that the design location's source is ASHRAE climate
''' data, "Manual J8 V2" or Manual J climate data.
''' </summary>
Public Class ConvertHeatLossMethodCommand
    Inherits Belderio.CAD.Application.CommandBase

    Public Overrides Sub Execute()
        Dim dialog As New ConvertHeatLossMethodDialog
        dialog.ShowDialog(CAD.Application.App.AW.CurrentDocument)
    End Sub

    Public Overrides Function CanExecute() As Boolean
        If CAD.Application.App.AW.CurrentDocument IsNot Nothing Then
            If CAD.Application.App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
                Return False
            ElseIf CAD.Application.App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = HeatLoss.CSA.CSAData.Source Or
                CAD.Application.App.AW.CurrentDocument.DesignSettings.DesignLocation.Source = HeatLoss.ASHRAE.ClimateData.Source Or
                CAD.Application.App.AW.CurrentDocument.DesignSettings.DesignLocation.Source = "Manual J8 V2" Or
                CAD.Application.App.AW.CurrentDocument.DesignSettings.DesignLocation.Source = HeatLoss.ManualJ.ClimateData.Source Then
                Return True
            End If
        End If
        Return False
    End Function

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "Convert Heat Loss Method Dialog"
        End Get
    End Property
End Class
