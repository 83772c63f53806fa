Imports System.Runtime.CompilerServices
Imports Belderio.CAD.Document
Imports Belderio.Units

Namespace PropertyViews

    ''' <summary>Values of quick design areas the property views show.</summary>
    Public Module QuickDesignPanelValues

        ''' <summary>The supply water temperature the area's manifold gives it, or Nothing without a manifold or supply.</summary>
        <Extension()>
        Public Function Heating_ActualWaterTemp(ByVal info As IQuickDrawingDesignPanelInfo) As Measure(Of UnitTemperature)
            If info.Manifold Is Nothing OrElse info.Manifold.WaterTemperatureSupply Is Nothing Then Return Nothing
            Return info.Manifold.WaterTemperatureSupply.Temperature
        End Function

    End Module

End Namespace
