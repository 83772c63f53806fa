Imports Belderio.CAD.Application
Imports Belderio.Quotation.Extensions.Pricing
Imports Belderio.Radiant.GenericMaterials.MLFramework

' Whether the materials list reports show supply/return piping for a materials list project; the
' add-on's materials list prices (IMaterialsList) from its ComponentData, the radiant provider's.
Partial Public MustInherit Class LoopCADAddOnBase
    Implements IMaterialsList

    ''' <summary>Prices the catalogue from the price list stored for the program (when there is one).</summary>
    Public Sub ResetComponentData() Implements IMaterialsList.ResetComponentData
        RadiantProvider.ComponentsData.LoadPricing(PriceListLibraryFactory.GetPriceListLibrary().ReadPriceListFileFromIsolatedStorage(PricingFileFunctions.GetPriceListFilter()))
    End Sub

    ''' <summary>
    ''' Supply/return piping is designed for the materials list project: the edition designs it,
    ''' the project was made with it on, and the project is not drawing-only.
    ''' </summary>
    Public Overridable Function IsProjectSupplyReturnEnabled(project As MaterialsListProject) As Boolean
        Return IsSupplyReturnEnabled AndAlso Edition <> LoopCADEditions.HeatCAD AndAlso
               project.Settings.SupplyReturnSettings.IsSupplyReturnEnabled AndAlso Not project.Settings.DrawingOnly
    End Function

End Class
