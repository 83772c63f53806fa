Imports Belderio.Units

Namespace Belderio.Radiant

    Partial Public Class RadiantPanelStructure

        ''' <summary>
        ''' The structure as stored values: its names, attachment, fastener, type, compatible tubes,
        ''' the largest spacing of the water temperature calculation and each layer's own state, in
        ''' order. Two structures with equal states are the same structure.
        ''' </summary>
        Public Function SaveState() As Library.Storage
            Dim s As New Library.Storage
            s.WriteValue("ID", ID)
            s.WriteValue("Name", Name)
            s.WriteValue("Category", Category)
            s.WriteValue("Description", Description)
            s.WriteValue("AttachmentMethod", AttachmentMethod)
            s.WriteValue("FastenerTypeID", FastenerTypeID)
            s.WriteValue("IsCustom", IsCustom)
            s.WriteValue("PanelType", CInt(PanelType))
            s.WriteValue("CompatibleTubeTypeIDs", String.Join(";", CompatibleTubeTypeIDs))
            If MaxSpacingForWaterTempCalculation IsNot Nothing Then s.WriteValue("MaxSpacingForWaterTempCalculation", MaxSpacingForWaterTempCalculation.ConvertTo(UnitLength.Meters))
            Dim layers = PanelAssembly.Layers
            s.WriteValue("LayerCount", layers.Count)
            For i = 0 To layers.Count - 1
                s.WriteValue("Layer" & i.ToString(), layers(i))
            Next
            Return s
        End Function

    End Class

End Namespace
