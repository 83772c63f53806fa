' Builds the generic materials catalogue from one XML element and serves it through IProviderData.
' Instance creates the single shared catalogue on first use. It takes LoopCADData.xml from the
' assembly's folder when that file exists, and s_BuiltInData otherwise. The constructor then runs
' Load once, which fills the tube, attachment, panel, manifold and component collections in
' dependency order and ends with LoadFittings. After loading, the interface members only read
' those collections, and the SafeGet look-ups return the first entry instead of failing on a null
' or unknown ID.
Imports System.Globalization
Imports System.IO
Imports Belderio.HeatLoss
Imports Belderio.Library
Imports Belderio.Radiant.SupplyReturn
Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials

    ''' <summary>
    ''' The generic materials catalogue, read once from its data (LoopCADData.xml beside the
    ''' assembly when present, otherwise the built-in copy).
    ''' </summary>
    Partial Public Class LoopCADData
        Implements IProviderData

#Region " Fields "
        ''' <summary>
        ''' Guards the lazy creation in Instance so that concurrent first calls build only one
        ''' catalogue.
        ''' </summary>
        Private Shared ReadOnly s_Lock As New Object
        Private Shared s_Instance As LoopCADData

        Private ReadOnly m_ProviderName As String
        Private ReadOnly m_TubeTypes As New TubeTypeCollection
        Private ReadOnly m_SRTubeTypes As New TubeTypeCollection
        Private ReadOnly m_AllTubeTypes As New TubeTypeCollection
        Private ReadOnly m_PanelStructures As New PanelStructureCollection
        Private ReadOnly m_AttachmentMethods As New AttachmentMethodCollection
        Private ReadOnly m_ManifoldTypes As New ManifoldTypeCollection
        ''' <summary>
        ''' Circuit length limits keyed "tubeID|Category", e.g. "PEX_1_2|Residential"; Load adds
        ''' entries only for tubes whose data give max or maxCommercial.
        ''' </summary>
        Private ReadOnly m_Lengths As New Dictionary(Of String, CircuitLengthLimits)
        ''' <summary>
        ''' Receives the tubing coil and straight parts from Load through AddTubing, each with its
        ''' kind.
        ''' </summary>
        Private ReadOnly m_ComponentsData As New Radiant.GenericComponenData
        ''' <summary>
        ''' Set by Load from the last manifold type marked default="radiant"; stays Nothing when
        ''' none is, and GetDefaultRadiantManifoldType then returns the first manifold type.
        ''' </summary>
        Private m_DefaultRadiantManifold As ManifoldType
        ''' <summary>
        ''' Set the same way from default="snowmelt"; when Nothing, the snow melt default becomes
        ''' the radiant default.
        ''' </summary>
        Private m_DefaultSnowMeltManifold As ManifoldType
#End Region

#Region " Events "
        ''' <summary>Raised with percentage and description while the catalogue works.</summary>
        Public Event ProgressStatusChanged As EventHandler(Of ProgressStatusChangedEventArgs) Implements IProgressStatusProvider.ProgressStatusChanged
        ''' <summary>Raised when the percentage changes.</summary>
        Public Event ProgressPercentChanged As EventHandler(Of ProgressPercentChangedEventArgs) Implements IProgressStatusProvider.ProgressPercentChanged
        ''' <summary>Raised when the description changes.</summary>
        Public Event ProgressStatusDescriptionChanged As EventHandler(Of ProgressStatusDescriptionChangedEventArgs) Implements IProgressStatusProvider.ProgressStatusDescriptionChanged
#End Region

#Region " Constructors "
        ''' <summary>
        ''' A catalogue read from data of the LoopCADData form.
        ''' </summary>
        Public Sub New(ByVal data As XElement)
            ' The name attribute becomes ProviderName ("Generic Materials" for the built-in data);
            ' Load must follow, as every collection starts empty.
            m_ProviderName = data.@name
            Load(data)
        End Sub

        ''' <summary>
        ''' ID of this catalogue.
        ''' </summary>
        Public Shared ReadOnly Property ID As String
            Get
                ' Fixed, so ProviderID stays "GENERIC" whatever id attribute the loaded data
                ' carry.
                Return "GENERIC"
            End Get
        End Property

        ''' <summary>
        ''' The catalogue shipped with the program.
        ''' </summary>
        Public Shared ReadOnly Property Instance As LoopCADData
            Get
                ' The check and the creation happen under one lock, so only the first caller reads
                ' the data; if reading or loading throws, s_Instance stays Nothing and the next
                ' call tries again. The data are read once per process, so later edits to the XML
                ' file are not seen.
                SyncLock s_Lock
                    If s_Instance Is Nothing Then s_Instance = New LoopCADData(ReadData())
                    Return s_Instance
                End SyncLock
            End Get
        End Property

        Private Shared Function ReadData() As XElement
            ' The override file must sit in the folder of the assembly that holds LoopCADData,
            ' found through Assembly.Location.
            Dim folder As String = Path.GetDirectoryName(GetType(LoopCADData).Assembly.Location)
            Dim file As String = Path.Combine(folder, "LoopCADData.xml")
            ' A file that is present but malformed makes XElement.Load throw instead of falling
            ' back to the built-in data.
            If IO.File.Exists(file) Then Return XElement.Load(file)
            Return s_BuiltInData
        End Function
#End Region

#Region " IProviderData "
        Public ReadOnly Property ProviderID As String Implements IProviderData.ProviderID
            Get
                Return ID
            End Get
        End Property

        Public ReadOnly Property ProviderName As String Implements IProviderData.ProviderName
            Get
                Return m_ProviderName
            End Get
        End Property

        Public ReadOnly Property ComponentsData As ComponentsData Implements IProviderData.ComponentsData
            Get
                Return m_ComponentsData
            End Get
        End Property

        Public ReadOnly Property TubeTypes As TubeTypeCollection Implements IProviderData.TubeTypes
            Get
                Return m_TubeTypes
            End Get
        End Property

        Public ReadOnly Property SupplyReturnTubeTypesAll As TubeTypeCollection Implements IProviderData.SupplyReturnTubeTypesAll
            Get
                Return m_SRTubeTypes
            End Get
        End Property

        ''' <summary>
        ''' Every supply and return tube type: the generic manifolds take all of them.
        ''' </summary>
        Public Function SupplyReturnTubeTypes(ByVal manifoldSettings As ManifoldSettings) As TubeTypeCollection Implements IProviderData.SupplyReturnTubeTypes
            ' A new collection is returned on each call, so callers can change its membership
            ' without touching m_SRTubeTypes; manifoldSettings is not consulted.
            Dim result As New TubeTypeCollection
            result.Add(m_SRTubeTypes)
            Return result
        End Function

        Public ReadOnly Property HeadLossCalculaterTubeTypes As TubeTypeCollection Implements IProviderData.HeadLossCalculaterTubeTypes
            Get
                ' Holds every tube type in the data, radiant or not, e.g. both PEX_3_8 (radiant
                ' only) and CUL_2 (supply/return only).
                Return m_AllTubeTypes
            End Get
        End Property

        Public Function SafeGetTubeType(ByVal tubeTypeID As String) As TubeType Implements IProviderData.SafeGetTubeType
            Return SafeGet(m_TubeTypes, tubeTypeID)
        End Function

        Public Function SafeGetSRTubeType(ByVal tubeTypeID As String) As TubeType Implements IProviderData.SafeGetSRTubeType
            Return SafeGet(m_SRTubeTypes, tubeTypeID)
        End Function

        Public ReadOnly Property PanelStructures As PanelStructureCollection Implements IProviderData.PanelStructures
            Get
                Return m_PanelStructures
            End Get
        End Property

        Public Function SafeGetPanelStructure(ByVal panelStructureID As String) As RadiantPanelStructure Implements IProviderData.SafeGetPanelStructure
            ' The null check comes first so Contains is never asked about Nothing; an unknown ID
            ' gives the first structure in data order, SLAB_ON_GRADE with the built-in data.
            If panelStructureID IsNot Nothing AndAlso m_PanelStructures.Contains(panelStructureID) Then Return m_PanelStructures(panelStructureID)
            Return m_PanelStructures(0)
        End Function

        Public ReadOnly Property AttachmentMethods As AttachmentMethodCollection Implements IProviderData.AttachmentMethods
            Get
                Return m_AttachmentMethods
            End Get
        End Property

        Public Function SafeGetAttachmentMethod(ByVal attachmentMethodID As String) As AttachmentMethod Implements IProviderData.SafeGetAttachmentMethod
            ' Same fall-back as for panel structures: ID_EMBEDDED is first in the built-in data.
            If attachmentMethodID IsNot Nothing AndAlso m_AttachmentMethods.Contains(attachmentMethodID) Then Return m_AttachmentMethods(attachmentMethodID)
            Return m_AttachmentMethods(0)
        End Function

        Public Function GetFastenerList(ByVal panelStructure As RadiantPanelStructure) As Radiant.Components.FastenerFamilyCollection Implements IProviderData.GetFastenerList
            ' Looks up the attachment method named by the structure; a null structure or an
            ' unknown method yields a new empty collection, so callers can always read Count.
            If panelStructure IsNot Nothing AndAlso m_AttachmentMethods.Contains(panelStructure.AttachmentMethod) Then Return m_AttachmentMethods(panelStructure.AttachmentMethod).Fasteners
            Return New Radiant.Components.FastenerFamilyCollection
        End Function

        Public Function GetDefaultFastenerID(ByVal panelStructure As RadiantPanelStructure) As String Implements IProviderData.GetDefaultFastenerID
            Dim list As Radiant.Components.FastenerFamilyCollection = GetFastenerList(panelStructure)
            ' Takes the first fastener listed under the attachment method, not the structure's
            ' FastenerTypeID; for SLAB_ON_GRADE, whose method is ID_EMBEDDED, that gives
            ' FAST_TIES.
            Return If(list.Count = 0, String.Empty, list(0).ID)
        End Function

        Public ReadOnly Property ManifoldTypes As ManifoldTypeCollection Implements IProviderData.ManifoldTypes
            Get
                Return m_ManifoldTypes
            End Get
        End Property

        ''' <summary>
        ''' The tube's lengths for the kind of project (residential lengths for a tube without
        ''' commercial ones); a tube without lengths has no limit (Nothing).
        ''' </summary>
        Public Function MaxRecommendedCircuitLength(ByVal panelStructure As RadiantPanelStructure, ByVal tubeType As TubeType, ByVal category As ProjectCategoryEnum) As CircuitLengthLimits Implements IProviderData.MaxRecommendedCircuitLength
            ' tubeType must not be Nothing; panelStructure plays no part. The requested category
            ' is tried first, e.g. "PEX_3_8|Commercial" gives a target of 250 ft and a max of 300
            ' ft.
            Dim key As String = tubeType.ID & "|" & category.ToString()
            If m_Lengths.ContainsKey(key) Then Return m_Lengths(key)
            ' Any category without its own entry falls back to the residential limits, e.g. 200
            ' and 250 ft for PEX_3_8.
            key = tubeType.ID & "|" & ProjectCategoryEnum.Residential.ToString()
            If m_Lengths.ContainsKey(key) Then Return m_Lengths(key)
            ' Tubes with neither entry, such as PEX_1_1_4, get both limits as Nothing.
            Return New CircuitLengthLimits(Nothing, Nothing)
        End Function
#End Region

#Region " Manifolds "
        ''' <summary>
        ''' Shows the manifold selection dialog over the catalogue's manifold types.
        ''' </summary>
        Public Function SelectManifold(ByVal current As ManifoldSettings, ByVal isSnowMelt As Boolean) As ManifoldSelectionDialogResult Implements IProviderData.SelectManifold
            ' The Using block disposes the dialog once ShowSelection has returned its result.
            Using dlg As New ManifoldSelectionDialog(m_ManifoldTypes, current, isSnowMelt)
                Return dlg.ShowSelection()
            End Using
        End Function

        ''' <summary>
        ''' The manifold type offered first for radiant heating.
        ''' </summary>
        Public Function GetDefaultRadiantManifoldType() As ManifoldType
            Return If(m_DefaultRadiantManifold, m_ManifoldTypes(0))
        End Function

        ''' <summary>
        ''' The manifold type offered first for snow melting.
        ''' </summary>
        Public Function GetDefaultSnowMeltManifoldType() As ManifoldType
            ' Chains to the radiant default, so when the data mark no snow melt default, snow melt
            ' is offered the radiant manifold.
            Return If(m_DefaultSnowMeltManifold, GetDefaultRadiantManifoldType())
        End Function
#End Region

#Region " Reading "
        Private Shared Function SafeGet(ByVal tubes As TubeTypeCollection, ByVal tubeTypeID As String) As TubeType
            ' Shared by both tube look-ups; a null or unknown ID returns the collection's first
            ' entry in data order: PEX_3_8 for radiant tubes and PEX_1_2 for supply/return tubes
            ' with the built-in data.
            If tubeTypeID IsNot Nothing AndAlso tubes.Contains(tubeTypeID) Then Return tubes(tubeTypeID)
            Return tubes(0)
        End Function

        Private Sub Load(ByVal data As XElement)
            ' Sections are read in dependency order. Fitting groups come before tube families,
            ' which look them up by fittingGroup, and families come before tube types. Tube types
            ' come before attachment methods and tubing parts, which find them in m_AllTubeTypes.
            ' Reordering would leave those look-ups without the IDs they need.
            Dim groups As New FittingGroup.FittingGroupCollection
            For Each e In data.<FittingGroups>.<FittingGroup>
                groups.Add(New FittingGroup(e.@id, e.@text))
            Next
            Dim families As New TubeFamilyCollection
            ' Enum.Parse is case-sensitive here, so material must spell a MaterialType name
            ' exactly, as "Pex" and "Copper" do; an unknown name throws ArgumentException.
            For Each e In data.<TubeFamilies>.<TubeFamily>
                families.Add(New TubeFamily(e.@id, e.@name, CType([Enum].Parse(GetType(TubeFamily.MaterialType), e.@material), TubeFamily.MaterialType), groups(e.@fittingGroup)))
            Next
            ' Diameters are in inches and lengths in feet; Num throws when a required attribute
            ' such as inner or outer is missing.
            For Each e In data.<TubeTypes>.<TubeType>
                Dim t As New TubeType(e.@id, families(e.@family), NominalPipeSize.Parse(e.@size), Num(e.@inner) * UnitLength.Inches, Num(e.@outer) * UnitLength.Inches)
                ' A residential entry is made only when max is present, and target is then
                ' required too; max also becomes the tube's MaxLength. E.g. PEX_1 gets a target of
                ' 700 ft and a max of 800 ft.
                If e.@max IsNot Nothing Then
                    t.MaxLength = Num(e.@max) * UnitLength.Feet
                    m_Lengths(t.ID & "|" & ProjectCategoryEnum.Residential.ToString()) = New CircuitLengthLimits(Num(e.@target) * UnitLength.Feet, t.MaxLength)
                End If
                ' Commercial limits leave MaxLength at the residential max; PEX_1 gets 800 and 900
                ' ft here.
                If e.@maxCommercial IsNot Nothing Then
                    m_Lengths(t.ID & "|" & ProjectCategoryEnum.Commercial.ToString()) = New CircuitLengthLimits(Num(e.@targetCommercial) * UnitLength.Feet, Num(e.@maxCommercial) * UnitLength.Feet)
                End If
                ' Radiant tubing comes in coils that circuits are cut from.
                t.MapToStock = e.@radiant = "true"
                ' Flags are True only for the exact text "true"; an absent attribute compares as
                ' False.
                t.IsDualPipe = e.@dual = "true"
                ' One tube can go into several lists: PEX_1_2 has radiant and sr both "true", so
                ' it joins the radiant, supply/return and all-tubes lists; every tube joins
                ' m_AllTubeTypes.
                If e.@radiant = "true" Then m_TubeTypes.Add(t)
                If e.@sr = "true" Then m_SRTubeTypes.Add(t)
                m_AllTubeTypes.Add(t)
            Next
            ' Every attachment method needs maxWaterF, minSpacing, maxSpacing and tubes;
            ' commercialTube defaults to empty and resetSpacing to False.
            For Each e In data.<AttachmentMethods>.<AttachmentMethod>
                Dim a As New AttachmentMethod With {.ID = e.@id, .Name = e.@name, .MaxWaterTemperature = Num(e.@maxWaterF) * UnitTemperature.Fahernheit,
                    .MinSpacing = Num(e.@minSpacing) * UnitLength.Inches, .MaxSpacing = Num(e.@maxSpacing) * UnitLength.Inches,
                    .CommercialDefaultTubeTypeID = If(e.@commercialTube, String.Empty), .ForceSpacingResetOnSelection = e.@resetSpacing = "true"}
                For Each fe In e.<Fastener>
                    a.Fasteners.Add(New Radiant.Components.FastenerFamily(fe.@id, fe.@text))
                Next
                For Each pe In e.<Plate>
                    a.HeatTransferPlateOptions.Add(New HeatTransferPlate With {.ID = pe.@id, .Name = pe.@name, .Thickness = Num(pe.@thickness) * UnitLength.Inches, .Length = Num(pe.@length) * UnitLength.Inches, .Width = Num(pe.@width) * UnitLength.Inches})
                Next
                ' tubes is a space-separated list of tube IDs; RemoveEmptyEntries tolerates
                ' doubled spaces, and each ID must name a tube already read, radiant or not.
                For Each tubeID In e.@tubes.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                    a.CompatibleTubeTypes.Add(m_AllTubeTypes(tubeID))
                Next
                m_AttachmentMethods.Add(a)
            Next
            For Each e In data.<TubingParts>.<Part>
                Dim tube As TubeType = m_AllTubeTypes(e.@tube)
                ' The id also serves as the part number; length is in feet.
                Dim part As New Radiant.Components.TubingCoilComponent With {.ID = e.@id, .PartNumber = e.@id, .TubeType = tube, .Length = Num(e.@length) * UnitLength.Feet}
                ' Uses the length text as written, so a 300 ft PEX_3_8 coil reads as the tube's
                ' Text followed by " coil, 300 ft".
                part.Description = tube.Text & " " & e.@kind & ", " & e.@length & " ft"
                m_ComponentsData.AddTubing(e.@kind, part)
            Next
            ' ReadPanelStructure is Shared and needs no catalogue instance, so it can parse any
            ' panel structure element.
            For Each e In data.<PanelStructures>.<PanelStructure>
                m_PanelStructures.Add(ReadPanelStructure(e))
            Next
            ' maxLoops and maxFlow are required; maxFlow is in US gpm, e.g. 14 for MANBRASS.
            For Each e In data.<ManifoldTypes>.<ManifoldType>
                Dim m As New ManifoldType With {.MaxLoops = CInt(e.@maxLoops), .MaxFlowrate = Num(e.@maxFlow) * UnitVolumetricFlowRate.USGPM}
                With m.ManifoldSettings
                    .TypeID = e.@id
                    .TypeName = e.@name
                    .Description = e.@name
                    .PictureName = If(e.@picture, String.Empty)
                    .CanHaveActuators = e.@actuators = "true"
                    .HasCirculator = e.@circulator = "true"
                    .HasWaterTempControl = e.@waterTempControl = "true"
                End With
                ' Only default="snowmelt" marks a snow melt manifold, while any default value sets
                ' IsDefault; MANHIFLOW is both in the built-in data.
                m.IsSnowMelt = e.@default = "snowmelt"
                m.IsDefault = e.@default IsNot Nothing
                ' When several types carry the same default, the last one read wins.
                If e.@default = "radiant" Then m_DefaultRadiantManifold = m
                If e.@default = "snowmelt" Then m_DefaultSnowMeltManifold = m
                m_ManifoldTypes.Add(m)
            Next
            ' Runs last, on the same element, once every collection above is filled.
            LoadFittings(data)
        End Sub

        Friend Shared Function ReadPanelStructure(ByVal e As XElement) As RadiantPanelStructure
            ' type must name a RadiantPanelType exactly and maxSpacing must be present; fastener
            ' defaults to empty and Description repeats the name.
            Dim p As New RadiantPanelStructure With {
                .ID = e.@id, .Name = e.@name, .Description = e.@name, .Category = e.@category, .AttachmentMethod = e.@attachment,
                .FastenerTypeID = If(e.@fastener, String.Empty),
                .PanelType = CType([Enum].Parse(GetType(RadiantPanelStructure.RadiantPanelType), e.@type), RadiantPanelStructure.RadiantPanelType),
                .MaxSpacingForWaterTempCalculation = Num(e.@maxSpacing) * UnitLength.Inches}
            p.PanelAssembly.Name = p.Name
            p.PanelAssembly.StructureType = StructureConstructionTypes.Radiant
            ' Child elements become layers in document order, so the data list them from the top
            ' down.
            For Each l As XElement In e.Elements()
                Dim layer As BuildingLayer
                Select Case l.Name.LocalName
                    Case "TubingLayer"
                        layer = New TubingLayer With {
                            .Material = New BuildingMaterial(l.@name, Num(l.@k) * UnitThermalConductivity.k_SI),
                            .TubeOffset = Num(l.@offset) * UnitLength.Inches, .Spacing = Num(l.@spacing) * UnitLength.Inches,
                            .TubeOffSetMode = CType([Enum].Parse(GetType(TubingLayer.avTubeOffsetLocation), l.@offsetFrom), TubingLayer.avTubeOffsetLocation),
                            .AllowEditThickness = True, .AllowEditTubeOffset = True, .TextureName = If(l.@texture, String.Empty)}
                    Case "MaterialLayer"
                        layer = New BuildingLayerMaterial(New BuildingMaterial(l.@name, Num(l.@k) * UnitThermalConductivity.k_SI), Num(l.@thickness) * UnitLength.Inches)
                    Case "SimpleLayer"
                        layer = New BuildingLayerSimple(l.@name, Num(l.@thickness) * UnitLength.Inches, Num(l.@rsi) * UnitRValue.RSI)
                    Case Else
                        ' Any other child element stops loading with an InvalidDataException that
                        ' names the element and the structure.
                        Throw New InvalidDataException("Unknown layer '" & l.Name.LocalName & "' in panel structure " & p.ID & ".")
                End Select
                ' Name and Thickness are set here for every kind of layer, so a TubingLayer takes
                ' its thickness only from this line.
                layer.Name = l.@name
                layer.Thickness = Num(l.@thickness) * UnitLength.Inches
                ' A layer is editable only with edit="true", as the insulation layers are in the
                ' built-in structures.
                layer.AllowEdit = l.@edit = "true"
                p.PanelAssembly.Layers.Add(layer)
            Next
            Return p
        End Function

        Private Shared Function Num(ByVal text As String) As Double
            ' InvariantCulture makes "0.75" parse the same under any system locale; a missing
            ' attribute passes Nothing and throws ArgumentNullException.
            Return Double.Parse(text, CultureInfo.InvariantCulture)
        End Function
#End Region

    End Class

End Namespace
