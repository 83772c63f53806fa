' Compares a supply's cooling temperature with the document's cooling dew point and reports an
' error when it is lower.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Library
Imports Belderio.Radiant.ISO11855
Imports Belderio.CAD.Document
Imports Belderio.CAD

Namespace DesignValidation.DesignRules
    Public Class CoolingTempBelowDewPointRule

        ''' <summary>
        ''' Returns a new collection on each call, which is empty on a pass and holds one error
        ''' otherwise.
        ''' </summary>
        Public Overridable Function Validate(waterSupply As WaterTemperatureSupply) As DesignErrorCollection
            Dim ec As New DesignErrorCollection

            ' Supplies without a cooling temperature are skipped. A temperature equal to the dew
            ' point passes.
            If waterSupply.Cooling_Temperature Is Nothing = False AndAlso
                waterSupply.Cooling_Temperature < waterSupply.Document.DesignSettings.Cooling_DewPoint Then

                ' For example, a cooling temperature of 14 with a dew point of 16 lands here, and
                ' the error records this rule and the supply.
                Dim wt As New DesignErrors.CoolingTempBelowDewPointError(Me, waterSupply)
                ec.Add(wt)
            End If


            Return ec
        End Function

    End Class

End Namespace
