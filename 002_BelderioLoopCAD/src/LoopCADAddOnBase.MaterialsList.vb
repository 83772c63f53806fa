Imports Belderio.Radiant.GenericMaterials.MLFramework

' Whether the materials list reports show supply/return piping for a materials list project.
Partial Public MustInherit Class LoopCADAddOnBase

    ''' <summary>
    ''' Supply/return piping is designed for the materials list project: the edition designs it,
    ''' the project was made with it on, and the project is not drawing-only.
    ''' </summary>
    Public Overridable Function IsProjectSupplyReturnEnabled(project As MaterialsListProject) As Boolean
        Return IsSupplyReturnEnabled AndAlso Edition <> LoopCADEditions.HeatCAD AndAlso
               project.Settings.SupplyReturnSettings.IsSupplyReturnEnabled AndAlso Not project.Settings.DrawingOnly
    End Function

End Class
