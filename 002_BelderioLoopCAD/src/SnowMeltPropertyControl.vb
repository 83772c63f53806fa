Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Property control of snow melt areas on two tabs: the area's properties and, on
''' CircuitSettingsTabPage, its radiant panel and circuit settings (in the program's units).
''' </summary>
Public Class SnowMeltPropertyControl
    Inherits TwoTabPropertyControl

    Public Sub New()
        MyBase.New("Snow Melt Properties", "Snow Melt Area", "Circuit Settings")
    End Sub

    ''' <summary>The tab of the area's properties.</summary>
    Public ReadOnly Property GeneralTabPage As TabPage
        Get
            Return FirstTab
        End Get
    End Property

    ''' <summary>The tab of the areas' radiant panels and circuit settings.</summary>
    Public ReadOnly Property CircuitSettingsTabPage As TabPage
        Get
            Return SecondTab
        End Get
    End Property

    Protected Overrides Function FirstObjects(ByVal entities As EntityCollection) As Object()
        Return entities.OfType(Of SnowMeltArea)().Select(Function(a) CObj(New PropertyViews.SnowMeltPropertyView(a) With {.ShowsUnits = True})).ToArray()
    End Function

    Protected Overrides Function SecondObjects(ByVal entities As EntityCollection) As Object()
        Return entities.OfType(Of SnowMeltArea)().Where(Function(a) a.FloorHeatingPanel IsNot Nothing).Select(Function(a) Dialogs.RadiantPanelCalculator.MeasureTextProvider.ShowAsText(New PropertyViews.SnowMeltPanelPropertyView(a))).ToArray()
    End Function

End Class
