' Supplies the generic-catalogue answers a project-settings validator asks for: which manifold and
' tube types to fall back to, and whether stored manifold settings still match the catalogue. Each
' manifold method casts the inherited Provider to the catalogue data type and reads its manifold
' table or default types. IsManifoldSettingsValid rewrites the display-only fields of the settings
' it checks, but rejects them if they differ from the catalogue in structure. Water-temperature
' control settings are accepted without checks, and the defaults for both radiant and snow-melt
' controls come back as Nothing.
Imports Belderio.CAD.Document
Imports Belderio.Radiant


Public Class GenericProjectSettingsValidator
    Inherits ProjectSettingsValidator

    Public Sub New(ByVal document As CADDocument)
        ' The shared add-on radiant provider becomes the Provider that every override here reads
        ' from.
        MyBase.New(document, LoopCADAddOnBase.RadiantProvider)
    End Sub

    Protected Overrides Function GetNewDefaultRadiantManifoldSettings(ByVal currentSettings As ManifoldSettings) As ManifoldSettings
        ' CType throws InvalidCastException if the shared provider is not the generic catalogue
        ' type, so this class only works with that provider.
        Dim cdp As Radiant.GenericMaterials.LoopCADData = CType(Provider, Radiant.GenericMaterials.LoopCADData)
        ' The currentSettings argument is ignored: the default comes from the catalogue alone.
        Return cdp.GetDefaultRadiantManifoldType.ManifoldSettings
    End Function

    Protected Overrides Function GetNewDefaultSnowMeltManifoldSettings(ByVal currentSettings As ManifoldSettings) As ManifoldSettings
        Dim cdp As Radiant.GenericMaterials.LoopCADData = CType(Provider, Radiant.GenericMaterials.LoopCADData)
        ' Same as the radiant default, but it uses the catalogue's snow-melt manifold type.
        Return cdp.GetDefaultSnowMeltManifoldType.ManifoldSettings
    End Function

    ''' <summary>
    ''' An unsupported manifold type is replaced by the catalogue's default radiant manifold.
    ''' </summary>
    Protected Overrides Function GetManifoldSettingsReplacement(Settings As ManifoldSettings) As ManifoldSettings
        Return GetNewDefaultRadiantManifoldSettings(Settings)
    End Function

    ''' <summary>
    ''' An unknown tube (a circuit laid out with none, for one) is replaced by the catalogue's
    ''' default tube, the one the calculation gives a circuit that has none.
    ''' </summary>
    Protected Overrides Function GetTubeTypeReplacement(tubeTypeID As String) As String
        Return Provider.SafeGetTubeType(tubeTypeID).ID
    End Function

    Protected Overrides Function IsManifoldSettingsValid(ByVal manifoldSettings As ManifoldSettings) As Boolean
        Dim cdp As Radiant.GenericMaterials.LoopCADData = CType(Provider, Radiant.GenericMaterials.LoopCADData)
        Dim p As ManifoldSettings

        ' A TypeID missing from the catalogue makes the settings invalid, so a replacement is
        ' taken.
        If cdp.ManifoldTypes.Contains(manifoldSettings.TypeID) Then
            p = cdp.ManifoldTypes.Item(manifoldSettings.TypeID).ManifoldSettings
            With manifoldSettings
                ' Name, description and picture are overwritten in place from the catalogue, so
                ' the caller's object changes even if a later check returns False.
                If .TypeName <> p.TypeName Then .TypeName = p.TypeName
                If .Description <> p.Description Then .Description = p.Description
                ' Differences in hardware capabilities can't be patched up, so the settings are
                ' rejected instead.
                If .CanHaveActuators <> p.CanHaveActuators Then Return False
                If .HasCirculator <> p.HasCirculator Then Return False
                If .HasWaterTempControl <> p.HasWaterTempControl Then Return False
                If .PictureName <> p.PictureName Then .PictureName = p.PictureName
                ' Only the number of sub-settings is compared, not their values.
                If .Settings.Count <> p.Settings.Count Then Return False
            End With
            Return True
        Else
            Return False
        End If
    End Function

    Protected Overrides Function IsWaterTempControlSchemeSettingsValid(ByVal WTControlSchemeSettings As WaterTempControlSchemeSettings) As Boolean
        ' Every water-temperature control scheme passes.
        Return True
    End Function

    Protected Overrides Sub ValidateOEMSettings()

    End Sub


    Protected Overrides Function GetNewDefaultWaterTempControlSettings(ByVal currentSettings As WaterTempControlSchemeSettings) As WaterTempControlSchemeSettings
        Return Nothing
    End Function

    Protected Overrides Function GetNewDefaultSnowMeltWaterTempControlSettings(currentSettings As WaterTempControlSchemeSettings) As WaterTempControlSchemeSettings
        ' Snow melt reuses the radiant default, which here is Nothing.
        Return GetNewDefaultWaterTempControlSettings(currentSettings)
    End Function

    Protected Overrides Function GetNewDefaultCoilMappingSettings() As CoilMappingSettings
        ' A fresh CoilMappingSettings instance is returned for each call.
        Return New CoilMappingSettings
    End Function
End Class
