Imports Belderio.Library

Namespace Belderio.CAD.Document

    ' The settings of a water temperature supply as one storage: the snapshot a properties dialog
    ' compares with after it closes to learn whether the user changed anything.
    Partial Public Class WaterTemperatureSupply

#Region "Methods"
        ''' <summary>
        ''' The supply's user settings (name, temperatures, modes, fluid and chosen equipment) written to a
        ''' new storage. Two saves are equal (Storage.IsEqualTo) when nothing of these was changed between them.
        ''' </summary>
        Public Function Save() As Storage
            Dim s As New Storage
            s.ClassName = "WaterTemperatureSupply"
            s.WriteValue("ID", m_ID)
            s.WriteValue("Name", m_Name)
            s.WriteValue("WaterTempID", m_WaterTempID)
            s.WriteValue("IsHeatingEnabled", m_IsHeatingEnabled)
            s.WriteValue("IsCoolingEnabled", m_IsCoolingEnabled)
            s.WriteValue("Heating_Temperature", m_Heating_Temperature)
            s.WriteValue("Cooling_Temperature", m_Cooling_Temperature)
            s.WriteValue("IsUserHeatingTemp", m_IsUserHeatingTemp)
            s.WriteValue("IsUserCoolingTemp", m_IsUserCoolingTemp)
            s.WriteValue("IsSnowMelt", m_IsSnowMelt)
            s.WriteValue("PrimaryDesignMode", If(m_OwnPrimaryDesignMode.HasValue, CInt(m_OwnPrimaryDesignMode.Value), -1))
            s.WriteValue("Fluid", If(m_Fluid Is Nothing, "", m_Fluid.Name))
            s.WriteValue("FluidOverride", If(FluidOverride Is Nothing, "", FluidOverride.Name))
            s.WriteValue("PumpModelID", PumpModelID)
            s.WriteValue("ValveID", ValveID)
            s.WriteValue("HeatExchangerID", HeatExchangerID)
            s.WriteValue("ControlSchemeID", If(m_ControlSchemeSettings Is Nothing, "", m_ControlSchemeSettings.SchemeID))
            Return s
        End Function
#End Region

    End Class

End Namespace
