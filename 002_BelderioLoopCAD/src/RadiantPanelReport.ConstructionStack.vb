Imports Belderio.CAD.Application
Imports Belderio.HeatLoss
Imports Belderio.Radiant

Partial Public Class RadiantPanelReport

    ''' <summary>
    ''' Adds one row per layer of the panel's construction, top (room side) first: the layer's
    ''' name, its thickness and its R value; the tubing layer is marked. Nothing is added for
    ''' no structure.
    ''' </summary>
    Friend Sub LoadConstructionStackIntoTable(ByVal reportItems As Belderio.Reports.ReportItemCollection, ByVal panelStructure As RadiantPanelStructure)
        If panelStructure Is Nothing OrElse panelStructure.PanelAssembly Is Nothing Then Return
        reportItems.AddNew("<b>Construction:</b>", "<SPAN>", String.Empty)
        For Each layer As BuildingLayer In panelStructure.PanelAssembly.Layers
            Dim parts As New List(Of String)
            If layer.Thickness IsNot Nothing AndAlso layer.Thickness.RawValue > 0 Then parts.Add(App.AW.MeasureDisplayTemplates.ShortLengthOneDecimalPlaceTemplate.ValueUnitsText(layer.Thickness))
            If layer.Rv IsNot Nothing Then parts.Add(App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(layer.Rv))
            Dim name As String = If(String.IsNullOrEmpty(layer.Name), layer.GetType().Name, layer.Name)
            If TypeOf layer Is TubingLayer Then name &= " (tubing)"
            reportItems.AddNew("   " & name & ":", String.Join(", ", parts), String.Empty)
        Next
    End Sub

End Class
