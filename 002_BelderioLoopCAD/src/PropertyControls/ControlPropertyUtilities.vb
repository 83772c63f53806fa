' Builds a one-line label for a project's load calculation method, with wording chosen by the
' project type template. Residential radiant shows the heat-loss method name, with its heating or
' cooling scope when the heat loss is not manual. Commercial radiant adds the primary and
' secondary design modes. Snow melt shows the snow-melt method name and, when the load is manual,
' that load. The result is then escaped for its destination, either file properties or an
' on-screen control.
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.ProjectTemplates
Imports Belderio.LoopCAD.ProjectTemplates.ProjectTypes

Namespace PropertyControls
Module ControlPropertyUtilities

    Function GetMethodDisplayName(designDefaults As DesignDefaults, radiantDesignDefaults As RadiantDesignDefaults, projectTypeTemplate As IProjectTemplateProjectType, Optional forFileProperties As Boolean = False) As String
        Dim disp = String.Empty
        ' A method named X, not manual and with cooling included, gives "X (Heating & Cooling)"; a
        ' manual heat loss shows only X.
        If TypeOf projectTypeTemplate Is ProjectTypeResidentialRadiant Then
            Dim heatLossMethod As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(designDefaults.HeatlossMethodID)
            disp = heatLossMethod.Name
            If Not designDefaults.IsManualHeatloss Then
                disp &= " (Heating"
                If designDefaults.IncludeCoolingLoad Then
                    disp &= " & Cooling"
                End If
                disp &= ")"
            End If

        ElseIf TypeOf projectTypeTemplate Is ProjectTypeCommericalRadiant Then
            Dim formatStr = "{0} ({1})"
            ' When both modes are enabled, the three-slot format is used. With one mode the
            ' secondary argument is passed but never used, so the label is "X (Heating)" rather
            ' than "X (Primary: Cooling, Secondary: Heating)".
            Dim multiDesign = radiantDesignDefaults.IsHeatingEnabled And radiantDesignDefaults.IsCoolingEnabled
            If multiDesign Then
                formatStr = "{0} (Primary: {1}, Secondary: {2})"
            End If
            Dim primary = String.Empty
            ' A primary mode other than Heating or Cooling leaves the primary slot empty, for
            ' example "X ()".
            If radiantDesignDefaults.PrimaryDesignMode = RadiantDesignMode.Heating Then
                primary = "Heating"
            ElseIf radiantDesignDefaults.PrimaryDesignMode = RadiantDesignMode.Cooling Then
                primary = "Cooling"
            End If

            Dim secondary = String.Empty
            If multiDesign Then
                If radiantDesignDefaults.PrimaryDesignMode = RadiantDesignMode.Heating Then
                    secondary = "Cooling"
                ElseIf radiantDesignDefaults.PrimaryDesignMode = RadiantDesignMode.Cooling Then
                    secondary = "Heating"
                End If
            End If
            Dim heatLoss As IHeatlossMethod = LoopCADAddOnBase.SafeGetHeatlossMethod(designDefaults.HeatlossMethodID)
            disp = String.Format(formatStr, heatLoss.Name, primary, secondary)
        ElseIf TypeOf projectTypeTemplate Is ProjectTypeSnowMelt Then
            Dim snowMeltLoadMethod As ISnowMeltMethod = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(radiantDesignDefaults.SnowMeltMethodID)
            disp = snowMeltLoadMethod.Name
            If radiantDesignDefaults.IsSnowmeltManualLoad Then
                ' The manual load comes from the method's Load for these defaults and is formatted
                ' as value and units by the unit load template.
                disp &= " (" & LoopCADAddOnBase.MeasureInputTemplates.UnitLoadTemplate.ValueUnitsText(snowMeltLoadMethod.Load(radiantDesignDefaults)) & ")"
            End If
        End If

        ' A project type that matches no branch arrives here as an empty string. File properties
        ' get the ampersand as an XML entity. Screen text doubles it so Windows Forms shows a
        ' literal & rather than treating it as a mnemonic prefix.
        If forFileProperties Then
            disp = disp.Replace("&", "&amp;")
        Else
            disp = disp.Replace("&", "&&")
        End If
        Return disp
    End Function

End Module
End Namespace
