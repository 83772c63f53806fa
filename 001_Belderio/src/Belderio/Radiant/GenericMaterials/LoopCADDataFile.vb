' Holds the built-in catalogue data as an XML literal, which ReadData returns when no
' LoopCADData.xml lies beside the assembly. Load reads its sections in order and resolves IDs
' across them. Each ID an element refers to must therefore be declared in an earlier section: tube
' families name fitting groups, tube types name families, and attachment methods and tubing parts
' name tube types. Numbers use a dot as the decimal separator, and flags are the lowercase text
' "true".
Namespace Belderio.Radiant.GenericMaterials

    ''' <summary>
    ''' The generic catalogue that ships with the program: fitting groups, tube families and tube
    ''' types (sizes in inches, circuit lengths in feet), attachment methods, panel structures
    ''' (layers top first; thickness in inches, conductivity k in W/m·K, R in m²K/W) and manifold
    ''' types (flow in US gpm, inlet connection); fitting families, the drawing's fittings generated
    ''' for each size listed (equivalent length of each end in feet) and the supply and return
    ''' parts that join tubing to a manifold inlet (K referred to the tube), other parts (manifolds by port
    ''' count, actuators, repair couplings); tubing parts are coils and straight lengths (length in feet). A file LoopCADData.xml of the same form beside the assembly is read
    ''' instead when present.
    ''' </summary>
    Partial Public Class LoopCADData

        ''' <summary>
        ''' PEX_1_2 shows how one entry feeds several lists: radiant and sr are both "true", its
        ''' residential limits are a 300 ft target and a 330 ft max, and its commercial limits are
        ''' 350 and 400 ft. Copper tubes and PEX above 1" carry no lengths, so
        ''' MaxRecommendedCircuitLength gives them no limit. MANBRASS is the radiant default and
        ''' MANHIFLOW the snow melt default. In each Fitting, sizes and eqLength hold the same
        ''' number of entries, e.g. seven for the PEX crimp elbow, from 3.0 to 9.5.
        ''' </summary>
        Private Shared ReadOnly s_BuiltInData As XElement =
            <LoopCADData id="GENERIC" name="Generic Materials">
                <FittingGroups>
                    <FittingGroup id="PEX" text="PEX"/>
                    <FittingGroup id="COPPER" text="Copper"/>
                </FittingGroups>
                <TubeFamilies>
                    <TubeFamily id="BPEX" name="PEX" material="Pex" fittingGroup="PEX"/>
                    <TubeFamily id="COPPERL" name="Copper Type L" material="Copper" fittingGroup="COPPER"/>
                </TubeFamilies>
                <TubeTypes>
                    <TubeType id="PEX_3_8" family="BPEX" size="3/8" outer="0.500" inner="0.360" radiant="true" sr="false" target="200" max="250" targetCommercial="250" maxCommercial="300"/>
                    <TubeType id="PEX_1_2" family="BPEX" size="1/2" outer="0.625" inner="0.485" radiant="true" sr="true" target="300" max="330" targetCommercial="350" maxCommercial="400"/>
                    <TubeType id="PEX_5_8" family="BPEX" size="5/8" outer="0.750" inner="0.584" radiant="true" sr="true" target="400" max="450" targetCommercial="450" maxCommercial="500"/>
                    <TubeType id="PEX_3_4" family="BPEX" size="3/4" outer="0.875" inner="0.681" radiant="true" sr="true" target="500" max="600" targetCommercial="600" maxCommercial="650"/>
                    <TubeType id="PEX_1" family="BPEX" size="1" outer="1.125" inner="0.875" radiant="true" sr="true" target="700" max="800" targetCommercial="800" maxCommercial="900"/>
                    <TubeType id="PEX_1_1_4" family="BPEX" size="1-1/4" outer="1.375" inner="1.069" radiant="false" sr="true"/>
                    <TubeType id="PEX_1_1_2" family="BPEX" size="1-1/2" outer="1.625" inner="1.263" radiant="false" sr="true"/>
                    <TubeType id="PEX_2" family="BPEX" size="2" outer="2.125" inner="1.653" radiant="false" sr="true"/>
                    <TubeType id="CUL_1_2" family="COPPERL" size="1/2" outer="0.625" inner="0.545" radiant="false" sr="true"/>
                    <TubeType id="CUL_3_4" family="COPPERL" size="3/4" outer="0.875" inner="0.785" radiant="false" sr="true"/>
                    <TubeType id="CUL_1" family="COPPERL" size="1" outer="1.125" inner="1.025" radiant="false" sr="true"/>
                    <TubeType id="CUL_1_1_4" family="COPPERL" size="1-1/4" outer="1.375" inner="1.265" radiant="false" sr="true"/>
                    <TubeType id="CUL_1_1_2" family="COPPERL" size="1-1/2" outer="1.625" inner="1.505" radiant="false" sr="true"/>
                    <TubeType id="CUL_2" family="COPPERL" size="2" outer="2.125" inner="1.985" radiant="false" sr="true"/>
                    <TubeType id="CUL_2_1_2" family="COPPERL" size="2-1/2" outer="2.625" inner="2.465" radiant="false" sr="true"/>
                    <TubeType id="CUL_3" family="COPPERL" size="3" outer="3.125" inner="2.945" radiant="false" sr="true"/>
                </TubeTypes>
                <TubingParts>
                    <Part id="PEX_3_8_C300" tube="PEX_3_8" kind="coil" length="300"/>
                    <Part id="PEX_3_8_C500" tube="PEX_3_8" kind="coil" length="500"/>
                    <Part id="PEX_3_8_C1000" tube="PEX_3_8" kind="coil" length="1000"/>
                    <Part id="PEX_1_2_C300" tube="PEX_1_2" kind="coil" length="300"/>
                    <Part id="PEX_1_2_C500" tube="PEX_1_2" kind="coil" length="500"/>
                    <Part id="PEX_1_2_C1000" tube="PEX_1_2" kind="coil" length="1000"/>
                    <Part id="PEX_5_8_C300" tube="PEX_5_8" kind="coil" length="300"/>
                    <Part id="PEX_5_8_C500" tube="PEX_5_8" kind="coil" length="500"/>
                    <Part id="PEX_5_8_C1000" tube="PEX_5_8" kind="coil" length="1000"/>
                    <Part id="PEX_3_4_C300" tube="PEX_3_4" kind="coil" length="300"/>
                    <Part id="PEX_3_4_C500" tube="PEX_3_4" kind="coil" length="500"/>
                    <Part id="PEX_3_4_C1000" tube="PEX_3_4" kind="coil" length="1000"/>
                    <Part id="PEX_1_C300" tube="PEX_1" kind="coil" length="300"/>
                    <Part id="PEX_1_C500" tube="PEX_1" kind="coil" length="500"/>
                    <Part id="CUL_1_2_S20" tube="CUL_1_2" kind="straight" length="20"/>
                    <Part id="CUL_3_4_S20" tube="CUL_3_4" kind="straight" length="20"/>
                    <Part id="CUL_1_S20" tube="CUL_1" kind="straight" length="20"/>
                    <Part id="CUL_1_1_4_S20" tube="CUL_1_1_4" kind="straight" length="20"/>
                    <Part id="CUL_1_1_2_S20" tube="CUL_1_1_2" kind="straight" length="20"/>
                    <Part id="CUL_2_S20" tube="CUL_2" kind="straight" length="20"/>
                    <Part id="CUL_2_1_2_S20" tube="CUL_2_1_2" kind="straight" length="20"/>
                    <Part id="CUL_3_S20" tube="CUL_3" kind="straight" length="20"/>
                </TubingParts>
                <AttachmentMethods>
                    <AttachmentMethod id="ID_EMBEDDED" name="Embedded in concrete" maxWaterF="140" minSpacing="4" maxSpacing="18" tubes="PEX_1_2 PEX_3_8 PEX_5_8 PEX_3_4 PEX_1" commercialTube="PEX_3_4">
                        <Fastener id="FAST_TIES" text="Wire ties to reinforcement"/>
                        <Fastener id="FAST_STAPLES_FOAM" text="Staples into insulation"/>
                    </AttachmentMethod>
                    <AttachmentMethod id="ID_STAPLED" name="Stapled under subfloor" maxWaterF="180" minSpacing="6" maxSpacing="8" tubes="PEX_1_2 PEX_3_8" resetSpacing="true">
                        <Fastener id="FAST_CLIPS" text="Suspension clips"/>
                    </AttachmentMethod>
                    <AttachmentMethod id="ID_PLATES" name="Heat transfer plates" maxWaterF="160" minSpacing="8" maxSpacing="8" tubes="PEX_1_2 PEX_3_8" resetSpacing="true">
                        <Fastener id="FAST_PLATE_STAPLES" text="Staples through plates"/>
                        <Plate id="PLATE_AL_6" name="Aluminium plate 6&quot;" thickness="0.04" length="24" width="6"/>
                    </AttachmentMethod>
                    <AttachmentMethod id="ID_SNOWMELT" name="Snow melt slab" maxWaterF="140" minSpacing="6" maxSpacing="12" tubes="PEX_5_8 PEX_1_2 PEX_3_4">
                        <Fastener id="FAST_TIES" text="Wire ties to reinforcement"/>
                    </AttachmentMethod>
                </AttachmentMethods>
                <FittingFamilies>
                    <FittingFamily id="PEX_CRIMP" text="PEX crimp fittings" group="PEX"/>
                    <FittingFamily id="PEX_EXPANSION" text="PEX cold expansion fittings" group="PEX"/>
                    <FittingFamily id="CU_SWEAT" text="Copper sweat fittings" group="COPPER"/>
                </FittingFamilies>
                <Fittings>
                    <Fitting family="PEX_CRIMP" kind="Elbow" angle="90" text="90° elbow" sizes="1/2 5/8 3/4 1 1-1/4 1-1/2 2" eqLength="3.0 3.5 4.0 5.0 6.0 7.5 9.5"/>
                    <Fitting family="PEX_CRIMP" kind="Coupler" reducing="true" text="coupling" sizes="1/2 5/8 3/4 1 1-1/4 1-1/2 2" eqLength="0.8 1.0 1.2 1.5 1.8 2.2 2.8"/>
                    <Fitting family="PEX_CRIMP" kind="Tee" reducing="true" text="tee" sizes="1/2 5/8 3/4 1 1-1/4 1-1/2 2" eqLength="1.0 1.2 1.5 1.8 2.2 2.8 3.5" branchEqLength="4.0 4.5 5.0 6.5 8.0 10 13"/>
                    <Fitting family="PEX_CRIMP" kind="InlineValve" text="ball valve" sizes="1/2 5/8 3/4 1 1-1/4 1-1/2 2" eqLength="1.0 1.2 1.4 1.8 2.2 2.6 3.2"/>
                    <Fitting family="PEX_EXPANSION" kind="Elbow" angle="90" text="90° elbow" sizes="1/2 5/8 3/4 1 1-1/4 1-1/2 2" eqLength="2.0 2.5 3.0 3.8 4.5 5.5 7.0"/>
                    <Fitting family="PEX_EXPANSION" kind="Coupler" reducing="true" text="coupling" sizes="1/2 5/8 3/4 1 1-1/4 1-1/2 2" eqLength="0.5 0.6 0.8 1.0 1.2 1.5 1.8"/>
                    <Fitting family="PEX_EXPANSION" kind="Tee" reducing="true" text="tee" sizes="1/2 5/8 3/4 1 1-1/4 1-1/2 2" eqLength="0.7 0.9 1.1 1.3 1.6 2.0 2.5" branchEqLength="3.0 3.5 4.0 5.0 6.0 7.5 10"/>
                    <Fitting family="CU_SWEAT" kind="Elbow" angle="90" text="90° elbow" sizes="1/2 3/4 1 1-1/4 1-1/2 2 2-1/2 3" eqLength="1.0 2.0 2.5 3.0 4.0 5.5 7.0 9.0"/>
                    <Fitting family="CU_SWEAT" kind="Elbow" angle="45" text="45° elbow" sizes="1/2 3/4 1 1-1/4 1-1/2 2 2-1/2 3" eqLength="0.5 0.75 1.0 1.2 1.5 2.0 2.5 3.5"/>
                    <Fitting family="CU_SWEAT" kind="Coupler" reducing="true" text="coupling" sizes="1/2 3/4 1 1-1/4 1-1/2 2 2-1/2 3" eqLength="0.2 0.25 0.3 0.4 0.5 0.6 0.8 1.0"/>
                    <Fitting family="CU_SWEAT" kind="Tee" reducing="true" text="tee" sizes="1/2 3/4 1 1-1/4 1-1/2 2 2-1/2 3" eqLength="0.5 0.6 0.8 1.0 1.3 1.8 2.2 2.8" branchEqLength="2.0 3.0 4.5 5.5 7.0 9.0 12 15"/>
                    <Fitting family="CU_SWEAT" kind="InlineValve" text="ball valve" sizes="1/2 3/4 1 1-1/4 1-1/2 2 2-1/2 3" eqLength="0.4 0.5 0.6 0.8 1.0 1.3 1.6 2.0"/>
                </Fittings>
                <SupplyReturnParts>
                    <Part id="PXC_MA" family="PEX_CRIMP" text="PEX crimp male adapter" a="PEX" b="NPT" sizes="1/2 5/8 3/4 1 1-1/4 1-1/2 2" bSizes="1/2 3/4 3/4 1 1-1/4 1-1/2 2" k="1.5"/>
                    <Part id="PXE_MA" family="PEX_EXPANSION" text="PEX expansion male adapter" a="PEX" b="NPT" sizes="1/2 5/8 3/4 1 1-1/4 1-1/2 2" bSizes="1/2 3/4 3/4 1 1-1/4 1-1/2 2" k="0.8"/>
                    <Part id="CU_MA" family="CU_SWEAT" text="Copper male adapter" a="COPPER" b="NPT" sizes="1/2 3/4 1 1-1/4 1-1/2 2 2-1/2 3" k="0.1"/>
                    <Part id="CU_RC" family="CU_SWEAT" text="Copper reducing coupling" a="COPPER" b="COPPER" reducing="true" sizes="1/2 3/4 1 1-1/4 1-1/2 2 2-1/2 3" k="0.5"/>
                    <Part id="NPT_RB" family="" text="Reducing bushing" a="NPT" b="NPT" reducing="true" sizes="1/2 3/4 1 1-1/4 1-1/2 2" k="0.6"/>
                </SupplyReturnParts>
                <Parts>
                    <ManifoldPart manifold="MANBRASS" text="Brass manifold with flow meters" minPorts="2" maxPorts="12"/>
                    <ManifoldPart manifold="MANSTAINLESSSTEEL" text="Stainless steel manifold with flow meters" minPorts="2" maxPorts="12"/>
                    <ManifoldPart manifold="MANMODULARPLASTIC" text="Modular plastic manifold" minPorts="2" maxPorts="12"/>
                    <ManifoldPart manifold="MANASSEMBLEDPANEL" text="Assembled manifold panel with mixing" minPorts="2" maxPorts="12"/>
                    <ManifoldPart manifold="MANHIFLOW" text="High flow manifold" minPorts="2" maxPorts="12"/>
                    <ManifoldPart manifold="MANCOPPER_1" text="1&quot; copper header, made to order" anyPorts="true"/>
                    <ManifoldPart manifold="MANCOPPER_1_12" text="1-1/2&quot; copper header, made to order" anyPorts="true"/>
                    <ManifoldPart manifold="MANCOPPER_2" text="2&quot; copper header, made to order" anyPorts="true"/>
                    <Actuator id="ACT_24V" text="24 V thermal actuator" default="true"/>
                    <Actuator id="ACT_230V" text="230 V thermal actuator"/>
                    <Union family="PEX_CRIMP" text="PEX repair coupling" sizes="3/8 1/2 5/8 3/4 1" k="1.5"/>
                    <Part id="CIRCULATOR" text="Circulator pump"/>
                    <Part id="ZONECONTROLBOX" text="Zone control box"/>
                </Parts>
                <PanelStructures>
                    <PanelStructure id="SLAB_ON_GRADE" name="Slab on grade" category="Slab" type="Slab" attachment="ID_EMBEDDED" fastener="FAST_TIES" maxSpacing="24">
                        <TubingLayer name="Concrete" thickness="4" k="1.44" offset="2" offsetFrom="fromTop" spacing="12" texture="CONCRETE"/>
                        <MaterialLayer name="Extruded polystyrene" thickness="2" k="0.029" edit="true"/>
                    </PanelStructure>
                    <PanelStructure id="THIN_SLAB" name="Thin slab over wood subfloor" category="Suspended" type="Overpour" attachment="ID_EMBEDDED" fastener="FAST_TIES" maxSpacing="12">
                        <TubingLayer name="Gypsum concrete" thickness="1.5" k="0.72" offset="0.75" offsetFrom="fromTop" spacing="9" texture="CONCRETE"/>
                        <MaterialLayer name="Plywood subfloor" thickness="0.75" k="0.12"/>
                        <MaterialLayer name="Fibreglass batt" thickness="6" k="0.04" edit="true"/>
                    </PanelStructure>
                    <PanelStructure id="STAPLE_UP" name="Staple-up with plates" category="Suspended" type="PreFabPanel" attachment="ID_PLATES" fastener="FAST_PLATE_STAPLES" maxSpacing="8">
                        <SimpleLayer name="Subfloor" thickness="0.75" rsi="0.11"/>
                        <TubingLayer name="Aluminium plates" thickness="0.75" k="5.0" offset="0.375" offsetFrom="fromTop" spacing="8"/>
                        <MaterialLayer name="Fibreglass batt" thickness="6" k="0.04" edit="true"/>
                    </PanelStructure>
                    <PanelStructure id="SNOW_MELT" name="Snow melt slab" category="Snow Melt" type="Slab" attachment="ID_SNOWMELT" fastener="FAST_TIES" maxSpacing="12">
                        <TubingLayer name="Concrete" thickness="4" k="1.44" offset="2" offsetFrom="fromTop" spacing="9" texture="CONCRETE"/>
                        <MaterialLayer name="Extruded polystyrene" thickness="2" k="0.029" edit="true"/>
                    </PanelStructure>
                </PanelStructures>
                <ManifoldTypes>
                    <ManifoldType id="MANBRASS" inlet="NPT 1" name="Brass manifold with flow meters" maxLoops="12" maxFlow="14" actuators="true" default="radiant" picture="MANBRASS"/>
                    <ManifoldType id="MANSTAINLESSSTEEL" inlet="NPT 1" name="Stainless steel manifold with flow meters" maxLoops="12" maxFlow="14" actuators="true" picture="MANSTAINLESSSTEEL"/>
                    <ManifoldType id="MANMODULARPLASTIC" inlet="NPT 1" name="Modular plastic manifold" maxLoops="12" maxFlow="10" actuators="true" picture="MANMODULARPLASTIC"/>
                    <ManifoldType id="MANASSEMBLEDPANEL" inlet="NPT 1-1/4" name="Assembled manifold panel with mixing" maxLoops="12" maxFlow="14" actuators="true" circulator="true" waterTempControl="true" picture="MANASSEMBLEDPANEL"/>
                    <ManifoldType id="MANCOPPER_1" inlet="COPPER 1" name="1&quot; copper header" maxLoops="10" maxFlow="12" picture="MANCOPPER"/>
                    <ManifoldType id="MANCOPPER_1_12" inlet="COPPER 1-1/2" name="1-1/2&quot; copper header" maxLoops="12" maxFlow="25" picture="MANCOPPER"/>
                    <ManifoldType id="MANCOPPER_2" inlet="COPPER 2" name="2&quot; copper header" maxLoops="16" maxFlow="45" picture="MANCOPPER"/>
                    <ManifoldType id="MANHIFLOW" inlet="NPT 1-1/2" name="High flow manifold" maxLoops="12" maxFlow="30" actuators="true" default="snowmelt" picture="MANHIFLOW"/>
                </ManifoldTypes>
            </LoopCADData>

    End Class

End Namespace
