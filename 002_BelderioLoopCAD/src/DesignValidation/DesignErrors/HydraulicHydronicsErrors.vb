' Defines design-rule findings for hydronic water temperatures and radiant cooling checks. These
' cover supply temperatures above an attachment method's limit, overcooled rooms in a shared zone,
' heating/cooling mismatches on rooms, circuits and water supplies, and tube spacing, size and
' depth limits of the ISO 11855 cooling calculations. They also cover covering R-value limits,
' unsupported panel types and manifolds that cannot take actuators. Each class is constructed by
' its matching rule with the rule and the affected room, circuit, manifold or supply, and it sets
' the inherited severity, name and description. The four tube depth errors also set HaltDesign,
' and all values in the messages are formatted through the measure display templates.
Imports Belderio.LoopCAD.DesignEngine
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.LoopCAD.DesignValidation.DesignRules
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Application
Imports Belderio.Radiant.Construction.Slabs
Imports Microsoft.VisualBasic.Logging
Imports Belderio.Radiant
Imports Belderio.Radiant.Construction.Roofs
Imports Belderio.Radiant.GenericMaterials.MLFramework

Namespace DesignValidation.DesignErrors


    ''' <summary>
    ''' Halt-level error for a circuit whose heating supply temperature exceeds what the room's
    ''' panel attachment method allows.
    ''' </summary>
    Public Class HardLimitWaterTempError

        Inherits DesignError

        Private m_HighWaterTempRule As HighWaterTempRule

        ''' <summary>
        ''' MyBase.New receives the circuit, so the circuit is the error's object. The radiant area
        ''' only supplies the attachment method and the room name used in the text, and it must have
        ''' a radiant panel with a panel structure.
        ''' </summary>
        Public Sub New(Rule As HighWaterTempRule, lcCircuit As Circuit, radiantArea As IRadiantArea)
            MyBase.New(lcCircuit)
            Me.m_HighWaterTempRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Halt
            Me.m_Name = "Recommended Water Temperature Exceeded"
            ' Only attachment methods listed by the radiant provider have a MaxWaterTemperature to
            ' quote. For any other method, the description drops the numeric limit and names only
            ' the circuit and the room.
            If (LoopCADAddOnBase.RadiantProvider.AttachmentMethods.Contains(radiantArea.RadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod)) Then
                Dim attachMethod = LoopCADAddOnBase.RadiantProvider.SafeGetAttachmentMethod(radiantArea.RadiantPanel.RadiantPanel.PanelStructure.AttachmentMethod)
                ' When the supply temperature is within 1 °F of the limit, both values are
                ' formatted with the Small template instead of the regular one. For example, a
                ' 120.4 °F supply against a 120 °F limit takes this branch, while 125 °F against
                ' 120 °F uses the regular template.
                If lcCircuit.Heating_SupplyTemperature.ApproxEqualTo(attachMethod.MaxWaterTemperature, 1, Units.UnitTemperatureDiff.Fahernheit) Then
                    Me.m_Description = "The supplied water temperature of " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplateSmall.ValueUnitsText(lcCircuit.Heating_SupplyTemperature) & " for circuit " & lcCircuit.Name & " exceeds the recommended value of " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplateSmall.ValueUnitsText(attachMethod.MaxWaterTemperature) & " for the " & " room " & radiantArea.Name & " panel structure."
                Else
                    Me.m_Description = "The supplied water temperature of " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(lcCircuit.Heating_SupplyTemperature) & " for circuit " & lcCircuit.Name & " exceeds the recommended value of " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(attachMethod.MaxWaterTemperature) & " for the " & " room " & radiantArea.Name & " panel structure."
                End If
            Else
                Me.m_Description = "the supplied water temperature of " & LoopCADAddOnBase.MeasureInputTemplates.WaterTemperatureTemplate.ValueUnitsText(lcCircuit.Heating_SupplyTemperature) & " for circuit " & lcCircuit.Name & " exceeds the recommended value for the " & " room " & radiantArea.Name & " panel structure."
            End If
        End Sub

        ''' <summary>
        ''' No solutions are generated; the returned collection is always new and empty.
        ''' </summary>
        Public Overrides Function [GetSolutions]() As DesignSolutionCollection

            Dim Solutions As New DesignSolutionCollection

            Return Solutions

        End Function

    End Class

    ''' <summary>
    ''' Warns that a radiant-cooled room may be overcooled because its zone shares one water
    ''' temperature with rooms needing colder water.
    ''' </summary>
    Public Class UncontrollableRoomCoolingWarning

        Inherits DesignError

        Private m_UncontrollableRoomsRule As UncontrollableRoomsRule
        ''' <summary>
        ''' Scans every room in the zone and considers only rooms with radiant cooling and a floor
        ''' radiant panel, keeping the one with the smallest Cooling_RequiredWaterTemperature.
        ''' Because the comparison is strict, a tie keeps the room met first in the zone's order.
        ''' Returns Nothing when no room qualifies or when any exception is thrown during the scan.
        ''' </summary>
        Private Shared Function GetLowestDesignTemperatureCooledRoom(lcZone As Zone) As Room
            Try
                Dim lowestTempRoom As Room = Nothing
                For Each lcr As Room In lcZone.Rooms
                    If (lcr.IsRadiantCooling AndAlso Not lcr.FloorRadiantPanel Is Nothing) Then
                        If (Not lowestTempRoom Is Nothing) Then
                            If (lcr.FloorRadiantPanel.Cooling_RequiredWaterTemperature < lowestTempRoom.FloorRadiantPanel.Cooling_RequiredWaterTemperature) Then
                                lowestTempRoom = lcr
                            End If
                        Else
                            lowestTempRoom = lcr
                        End If
                    End If
                Next
                Return lowestTempRoom
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Sub New(rule As UncontrollableRoomsRule, roomInError As Room)
            MyBase.New(roomInError)
            Me.m_UncontrollableRoomsRule = rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Name = "Overcooled Room"
            ' roomInError.Zone must be set, because its Name is read here and its rooms are
            ' scanned below.
            Me.m_Description = String.Format("'{0}' may be overcooled because it is it is on the same zone ({1}) as other rooms that require a lower water temperature.", roomInError.Name, roomInError.Zone.Name)
            ' The resource text is the base tooltip, and a fourth numbered step is appended to it
            ' depending on whether a qualifying room was found.
            Me.ToolTipText = My.Resources.OverCooledRoomErrorText
            Dim lowestTempRoom = GetLowestDesignTemperatureCooledRoom(roomInError.Zone)
            If Not lowestTempRoom Is Nothing Then
                ' Directs the user to the room with the lowest required cooling water temperature
                ' in this zone, found by the scan above.
                Me.ToolTipText = Me.ToolTipText & "4.  Check the floor coverage and temperature requirements in '" & vbCrLf & lowestTempRoom.Name & "' which has the lowest water temperature requirements on this zone."
            Else
                ' No qualifying room was found, so the advice falls back to generic guidance about
                ' floor coverage.
                Me.ToolTipText = Me.ToolTipText & "4.  Decrease floor coverage of other rooms in this zone."
            End If
        End Sub

        ''' <summary>
        ''' Offers exactly one solution: a command that opens the ZONES step, labelled Show Zoning
        ''' View. A new collection is built on every call.
        ''' </summary>
        Public Overrides Function [GetSolutions]() As DesignSolutionCollection

            Dim Solutions As New DesignSolutionCollection
            Dim solution As CommandDesignErrorSolution
            solution = New CommandDesignErrorSolution(New ShowStepCommand("ZONES"), "Show Zoning View")
            Solutions.Add(solution)
            Return Solutions

        End Function

    End Class

    Public Class HeatingOnlyRoomWithCoolingSuppliedError

        Inherits DesignErrorSimpleTextSolution

        Private m_WaterTempRoomCoolingHeatingConflictsRule As WaterTempRoomCoolingHeatingConflictsRule
        ''' <summary>
        ''' Raised at Halt severity, with the room as the flagged entity and its name in the
        ''' description.
        ''' </summary>
        Public Sub New(Rule As WaterTempRoomCoolingHeatingConflictsRule, LCRoom As Room)

            Me.m_WaterTempRoomCoolingHeatingConflictsRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Halt
            Me.m_Name = "Radiant Heating-Only Room With Cooling Water Supply"
            Me.m_Description = "A radiant heating-only room, " & LCRoom.Name & ", is being serviced by a Water supply that also provides cooling."
            Me.m_SolutionDescription = "Correct by changing all circuits servicing this room to a heated-only water temperature,"
            Me.m_SolutionName = "Radiant Heating-Only Room With Cooling Water Supply"
            Me.m_Entity = LCRoom

        End Sub

    End Class

    Public Class MixedWaterTempError

        Inherits DesignErrorSimpleTextSolution

        Private m_MixedWaterTempRule As MixedWaterTempRule
        ''' <summary>
        ''' Only the supply's name enters the description. No entity is assigned, so this
        ''' constructor does not attach the error to a drawing object.
        ''' </summary>
        Public Sub New(Rule As MixedWaterTempRule, LCWaterTemperature As WaterTemperatureSupply)

            Me.m_MixedWaterTempRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Halt
            Me.m_Name = "Mixed heating & cooling water supply "
            Me.m_Description = "Water supply is unable supply combined heating & cooling circuits with heat-only or cooled-only circuits " & LCWaterTemperature.Name & "."
            Me.m_SolutionDescription = "Correct by changing all circuits on this water temperature to combined heating & cooling or heat-only or cooled-only."
            Me.m_SolutionName = "Water supply is unable supply combined heating & cooling circuits with heat-only or cooled-only circuits"
        End Sub

    End Class

    Public Class MixedCircuitError

        Inherits DesignErrorSimpleTextSolution

        Private m_MixedCircuitRule As MixedCircuitRule
        ''' <summary>
        ''' Same check as the water supply error, at circuit level: the circuit name is appended to
        ''' the description, and no entity is set.
        ''' </summary>
        Public Sub New(Rule As MixedCircuitRule, lcCircuit As Circuit)

            Me.m_MixedCircuitRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Halt
            Me.m_Name = "Circuit Serving Mixed Heating & Cooling Rooms"
            Me.m_Description = "Circuit is unable supply combined heating & cooling rooms with heat-only or cooled-only rooms " & lcCircuit.Name & "."
            Me.m_SolutionDescription = "Correct by changing all rooms served by this circuit to the same heating and cooling settings, or by drawing separate circuits for the rooms in question."
            Me.m_SolutionName = "Circuit is unable supply combined heating & cooling rooms with heat-only or cooled-only rooms"

        End Sub

    End Class

    Public Class ISO11855TubeSpacingError

        Inherits DesignErrorSimpleTextSolution

        Private m_ISO11855TubeSpacingRule As ISO11855TubeSpacingRule

        ''' <summary>
        ''' Warning severity, with the circuit as the flagged entity.
        ''' </summary>
        Public Sub New(Rule As ISO11855TubeSpacingRule, lcCircuit As Circuit)

            Me.m_ISO11855TubeSpacingRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Name = "Insufficient tube spacing."
            Me.m_Description = "Tube spacing is below the limits of the ISO11855 cooling calculations."
            Me.m_Entity = lcCircuit
            Me.m_SolutionDescription = "Either increase the tube spacing or disable radiant cooling."
            Me.m_Location = Me.Location

        End Sub

    End Class

    Public Class ISO11855TubeSizeError

        Inherits DesignErrorSimpleTextSolution

        Private m_ISO11855TubeSizeRule As ISO11855TubeSizeRule

        ''' <summary>
        ''' Unlike the spacing check, an unsupported tube size is raised at Halt severity.
        ''' </summary>
        Public Sub New(Rule As ISO11855TubeSizeRule, lcCircuit As Circuit)

            Me.m_ISO11855TubeSizeRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Halt
            Me.m_Name = "Incompatible Cooling Tube Size."
            Me.m_Description = "Tube size is outside the limit of the cooling calculations."
            Me.m_Entity = lcCircuit
            Me.m_SolutionDescription = "Either select a supported tube size or disable radiant cooling."
            Me.m_Location = Me.Location

        End Sub

    End Class

    Public Class ISO11855RvCoveringTooLargeWarning

        Inherits DesignErrorSimpleTextSolution

        Private m_ISO11855RvCoveringTooLargeRule As ISO11855RvCoveringTooLargeRule

        ''' <summary>
        ''' maxRV is the limit passed in by the rule. It is quoted in both the description and the
        ''' solution text, and the room must have a radiant panel with a panel structure.
        ''' </summary>
        Public Sub New(Rule As ISO11855RvCoveringTooLargeRule, LCRoom As Room, maxRV As Units.Measure(Of Units.UnitRValue))

            Me.m_ISO11855RvCoveringTooLargeRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Entity = LCRoom

            ' An R-value above the tubing of zero, within 1e-6 R, means the covering alone exceeds
            ' the limit, so the text blames the covering. Otherwise the combined covering and
            ' above-tube layers are blamed, and the panel is described as unsupported for cooling.
            If LCRoom.RadiantPanel.RadiantPanel.PanelStructure.RvAboveTubingLayer.ApproxEqualTo(0 * Units.UnitRValue.R, 0.000001, Units.UnitRValue.R) Then
                Me.m_Name = "Excessive Cooling Covering RV."
                ' R-values here are formatted through App.AW.MeasureDisplayTemplates, whereas the
                ' temperature errors in this file use LoopCADAddOnBase templates.
                Me.m_Description = "The covering R-value is above the ISO11855 limit of " & App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(maxRV) & "."
                Me.m_SolutionDescription = "Decrease the covering R-value to comply with the ISO11855 limit of " & App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(maxRV) & "."
            Else
                Me.m_Name = "Excessive Cooling Covering RV."
                Me.m_Description = "The total RV of covering and layers above tubing is above the ISO11855 limit of " & App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(maxRV) & "."
                Me.m_SolutionDescription = "This panel is not supported with radiant cooling. Decrease the covering R-value or the layers above the tubing to comply with the ISO11855 limit of " & App.AW.MeasureDisplayTemplates.RValueTemplate.ValueUnitsText(maxRV) & "."
            End If
            Me.m_Location = Me.Location

        End Sub

    End Class

    Public Class ISO11855TubeDepthError

        Inherits DesignErrorSimpleTextSolution

        Private m_ISO11855TubeDepthRule As ISO11855TubeDepthRule

        ''' <summary>
        ''' Fixed Halt severity; it also sets HaltDesign.
        ''' </summary>
        Public Sub New(Rule As ISO11855TubeDepthRule, LCRoom As Room)

            Me.m_ISO11855TubeDepthRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Halt
            Me.m_Name = "Insufficient Cooling Tube Depth."
            Me.m_Description = "This panel is not compatible with radiant cooling. The tube depth is too shallow for the limit of the cooling calculations."
            Me.m_Entity = LCRoom
            Me.m_SolutionDescription = "Either increase the depth of the tubing or disable radiant cooling."
            Me.m_Location = Me.Location
            Me.HaltDesign = True

        End Sub

    End Class

    Public Class ISO11855TubeDepthVsSlabConductivityError_Shallow

        Inherits DesignErrorSimpleTextSolution

        Private m_ISO11855TubeDepthRule As ISO11855TubeDepthRule

        ''' <summary>
        ''' Severity comes from the caller, but HaltDesign is set to True whatever severity is
        ''' passed.
        ''' </summary>
        Public Sub New(Rule As ISO11855TubeDepthRule, LCRoom As Room, severity As Library.ErrorSeverity)

            Me.m_ISO11855TubeDepthRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = severity
            Me.m_Name = "Tube Depth Incompatibile With Cooling Panel."
            Me.m_Description = "This panel is not compatible with radiant cooling. " _
                               & "The tube depth is too shallow for the conductivity of the selected panel structure."
            Me.m_Entity = LCRoom
            Me.m_SolutionDescription = "Either increase the depth of the tubing or disable radiant cooling."
            Me.m_Location = Me.Location
            Me.HaltDesign = True

        End Sub

    End Class

    Public Class ISO11855TubeDepthVsSlabConductivityError_Deep

        Inherits DesignErrorSimpleTextSolution

        Private m_ISO11855TubeDepthRule As ISO11855TubeDepthRule

        ''' <summary>
        ''' Counterpart of the shallow case for tubing deeper than the panel conductivity allows.
        ''' Severity comes from the caller, and HaltDesign is always set.
        ''' </summary>
        Public Sub New(Rule As ISO11855TubeDepthRule, LCRoom As Room, severity As Library.ErrorSeverity)

            Me.m_ISO11855TubeDepthRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = severity
            Me.m_Name = "Tube Depth Incompatibile With Cooling Panel."
            Me.m_Description = "Panel settings are not compatible with the radiant cooling calculations. " _
                               & "The tube depth is beyond the maximum allowed based on the panel conductivity."
            Me.m_Entity = LCRoom
            Me.m_SolutionDescription = "Either decrease the depth of the tubing or disable radiant cooling."
            Me.m_Location = Me.Location
            Me.HaltDesign = True

        End Sub

    End Class

    Public Class ISO11855TubeDepthVsSpacingError

        Inherits DesignErrorSimpleTextSolution

        Private m_ISO11855TubeDepthRule As ISO11855TubeDepthRule

        ''' <summary>
        ''' Tube depth judged against tube spacing, with fixed Halt severity plus HaltDesign.
        ''' </summary>
        Public Sub New(Rule As ISO11855TubeDepthRule, LCRoom As Room)

            Me.m_ISO11855TubeDepthRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Halt
            Me.m_Name = "Cooling Tube Depth Incompatible with Spacing."
            Me.m_Description = "This panel is not compatible with radiant cooling. The tube depth is too shallow for the selected spacing."
            Me.m_Entity = LCRoom
            Me.m_SolutionDescription = "Correct this by: increasing the depth of the tubing, decreasing the tube spacing, or disabling radiant cooling."
            Me.m_Location = Me.Location
            Me.HaltDesign = True

        End Sub

    End Class

    ''' <summary>
    ''' Derives from DesignError rather than the simple-text base, so only a name, description and
    ''' entity are set here.
    ''' </summary>
    Public Class ISO11855RoomPanelDoesntSupportCalcsError
        Inherits DesignError
        Private m_ISO11855RoomPanelDoesntSupportCalcsRule As ISO11855RoomPanelDoesntSupportCalcsRule

        Public Sub New(Rule As ISO11855RoomPanelDoesntSupportCalcsRule, LCRoom As Room)

            Me.m_ISO11855RoomPanelDoesntSupportCalcsRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Halt
            Me.m_Name = "Incompatible Cooling Panel Type."
            Me.m_Description = "{0} - {1} is not supported by the ISO18855 radiant cooling calculations."
            ' Fills the placeholders with the room name and panel structure name. A room named
            ' Kitchen with structure Slab gives "Kitchen - Slab is not supported...". The room
            ' must have a radiant panel with a panel structure.
            Me.m_Description = String.Format(Me.m_Description, LCRoom.Name, LCRoom.RadiantPanel.RadiantPanel.PanelStructure.Name)
            Me.m_Entity = LCRoom

        End Sub

    End Class

    Public Class ActuatorsNotAllowedWarning

        Inherits DesignErrorSimpleTextSolution

        Private m_ActuatorsNotAllowedRule As ActuatorsNotAllowedRule

        ''' <summary>
        ''' The manifold's settings type name leads the description, and the manifold is the flagged
        ''' entity.
        ''' </summary>
        Public Sub New(rule As ActuatorsNotAllowedRule, lcManifold As Manifold)

            Me.m_ActuatorsNotAllowedRule = rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Name = "Manifold Cannot Accommodate Actuators."
            Me.m_Description = lcManifold.ManifoldSettings.TypeName & " manifolds cannot accomodate actuators."
            Me.m_SolutionDescription = "Either select a new manifold type that allows actuators or only attach circuits that supply the same zone to this manifold."
            Me.m_SolutionName = "Manifold Cannot Accomodate Actuators"
            Me.m_Entity = lcManifold

        End Sub

    End Class

End Namespace
