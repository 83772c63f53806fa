Imports Belderio.HeatLoss.ManualJ
Imports Belderio.Library

' The checks the rooms dialog's views make on the selected rooms' values: whether a value differs
' between the rooms (so a total cannot be shown) and whether a tab holds edits that leave its
' shown results out of date.
Namespace PropertyControls.BindingWrapperClasses

    Partial Friend Class MJRoomDlgPropertyValues

#Region "Selection checks"
        ''' <summary>
        ''' True when the rooms do not share one panel construction, or are not all radiant (no
        ''' panel construction is read then).
        ''' </summary>
        Public Function HasMultipleValues_PanelConstraction() As Boolean
            Return RadiantTab.PanelStructureProperty Is Nothing OrElse RadiantTab.PanelStructureProperty.HasMultipleValues
        End Function

        ''' <summary>True when the rooms differ in any back loss setting (mode, percentage, included).</summary>
        Public Function HasMultipleValues_Backloss() As Boolean
            Return RadiantTab.BackLossMode.HasMultipleValues OrElse RadiantTab.BackLossPercent.HasMultipleValues OrElse
                   RadiantTab.IncludeBacklosses.HasMultipleValues
        End Function

        ''' <summary>True when the rooms differ in how they are heated or whether they are cooled.</summary>
        Public Function HasMultipleValues_WallHeatingCoolingType() As Boolean
            Return GeneralTab.HeatingTypeProperty.HasMultipleValues OrElse GeneralTab.IsCooledProperty.HasMultipleValues
        End Function

        ''' <summary>
        ''' True when the space below the rooms' suspended floor is one value and not heated space
        ''' (or none), so heat is lost downward through the floor.
        ''' </summary>
        Public Function ShouldShowBelowSuspended() As Boolean
            Dim below = FloorTab.SpaceBelowSuspendedProperty
            If below Is Nothing OrElse below.HasMultipleValues Then Return False
            Select Case below.Value
                Case JSpaceBelow.None, JSpaceBelow.NotApplicable, JSpaceBelow.Heated
                    Return False
                Case Else
                    Return True
            End Select
        End Function

        ''' <summary>
        ''' True when any design temperature of the rooms was edited: the room temperatures of the
        ''' general tab or the exterior temperatures (and their override) of the floor, ceiling
        ''' and walls.
        ''' </summary>
        Public Function DesignTempDirty() As Boolean
            Dim temps As New List(Of IPropertyValue) From {
                GeneralTab.HeatingTempProperty, GeneralTab.UnHeatedTempProperty, GeneralTab.CoolingTempProperty, GeneralTab.UnCooledTempProperty,
                FloorTab.ExteriorWinterTemp, FloorTab.ExteriorSummerTemp,
                CeilingTab.OverrideDesignTemps, CeilingTab.ExteriorWinterTemp, CeilingTab.ExteriorSummerTemp,
                WallsTab.OverrideDesignTemps, WallsTab.ExteriorWinterTemp, WallsTab.ExteriorSummerTemp}
            Return temps.Any(Function(t) t IsNot Nothing AndAlso t.IsValueChanged)
        End Function
#End Region

        Partial Class RoomTabProperties

            ''' <summary>True when any value of the tab was edited.</summary>
            Public Function HasChanged() As Boolean
                Return m_AllProperties.HasAnyValueChanged
            End Function

            ''' <summary>True when a value the heat loss depends on was edited, so the shown loads are out of date.</summary>
            Public Function IsHeatlossInvalidated() As Boolean
                Return m_PropertiesAffectingHL.HasAnyValueChanged
            End Function

        End Class

    End Class

End Namespace
