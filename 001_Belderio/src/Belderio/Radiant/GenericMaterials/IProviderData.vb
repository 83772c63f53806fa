Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials

    ''' <summary>
    ''' A catalogue of radiant materials: tube types, panel structures, attachment methods and
    ''' manifold types, with look-ups that fall back to a default instead of failing.
    ''' </summary>
    Public Interface IProviderData
        Inherits IProgressStatusProvider

        ''' <summary>ID of the catalogue.</summary>
        ReadOnly Property ProviderID As String

        ''' <summary>Name of the catalogue.</summary>
        ReadOnly Property ProviderName As String

        ''' <summary>The parts of the catalogue.</summary>
        ReadOnly Property ComponentsData As ComponentsData

        ''' <summary>Tube types for radiant circuits.</summary>
        ReadOnly Property TubeTypes As TubeTypeCollection

        ''' <summary>Tube types for supply and return piping.</summary>
        ReadOnly Property SupplyReturnTubeTypesAll As TubeTypeCollection

        ''' <summary>Supply and return tube types that connect to the manifold (all when Nothing).</summary>
        Function SupplyReturnTubeTypes(ByVal manifoldSettings As ManifoldSettings) As TubeTypeCollection

        ''' <summary>Every tube type, for the head loss calculator.</summary>
        ReadOnly Property HeadLossCalculaterTubeTypes As TubeTypeCollection

        ''' <summary>The tube type, or the first radiant tube type when the ID is unknown.</summary>
        Function SafeGetTubeType(ByVal tubeTypeID As String) As TubeType

        ''' <summary>The supply/return tube type, or the first one when the ID is unknown.</summary>
        Function SafeGetSRTubeType(ByVal tubeTypeID As String) As TubeType

        ''' <summary>Panel structures.</summary>
        ReadOnly Property PanelStructures As PanelStructureCollection

        ''' <summary>The panel structure, or the first one when the ID is unknown.</summary>
        Function SafeGetPanelStructure(ByVal panelStructureID As String) As RadiantPanelStructure

        ''' <summary>Attachment methods.</summary>
        ReadOnly Property AttachmentMethods As AttachmentMethodCollection

        ''' <summary>The attachment method, or the first one when the ID is unknown.</summary>
        Function SafeGetAttachmentMethod(ByVal attachmentMethodID As String) As AttachmentMethod

        ''' <summary>The fasteners for the structure's attachment method (empty when unknown).</summary>
        Function GetFastenerList(ByVal panelStructure As RadiantPanelStructure) As Radiant.Components.FastenerFamilyCollection

        ''' <summary>The default fastener for the structure (empty when it has none).</summary>
        Function GetDefaultFastenerID(ByVal panelStructure As RadiantPanelStructure) As String

        ''' <summary>Manifold types.</summary>
        ReadOnly Property ManifoldTypes As ManifoldTypeCollection

        ''' <summary>Lets the user pick a manifold type, starting from current.</summary>
        Function SelectManifold(ByVal current As ManifoldSettings, ByVal isSnowMelt As Boolean) As ManifoldSelectionDialogResult

        ''' <summary>Supply and return tube types with the fittings that join them on the drawing.</summary>
        ReadOnly Property SupplyReturnPlumbingData As Fittings.PlumbingData

        ''' <summary>The ways to join the tube to the manifold, of the fitting family (any when empty).</summary>
        Function GetSRFittingsSelections(ByVal manifoldSettings As ManifoldSettings, ByVal tubeType As TubeType, ByVal fittingFamilyID As String, ByVal projectSettings As Storage) As SupplyReturn.IFittingSelectionCollection

        ''' <summary>True when the fitting family fits the tube type's fitting group.</summary>
        Function IsFittingFamilyCompatibleWithTubeType(ByVal fittingFamilyID As String, ByVal tubeTypeID As String) As Boolean

        ''' <summary>Recommended circuit lengths of the tube in the panel for the kind of project.</summary>
        Function MaxRecommendedCircuitLength(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal category As ProjectCategoryEnum) As CircuitLengthLimits

    End Interface

End Namespace
