Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.HeatLoss.ASHRAE.SnowMelting
Imports Belderio.LoopCAD.PropertyControls
Imports Belderio.LoopCAD.PropertyControls.SnowMeltLoadCalculation
Imports Belderio.Radiant
Imports Belderio.Units

''' <summary>
''' Snow melt loads entered by hand: one unit load for the project (its radiant design defaults'
''' manual snow melt load), used for every snow melt area.
''' </summary>
Public Class ManualSnowMeltMethod
    Implements ISnowMeltMethod, IProjectPropertyOperations, IProjectPropertyControlGroup, IRadiantSnowMeltMethod, ISnowMeltMethodController, SnowMeltLoadcalculations

#Region "Fields"
    Private ReadOnly m_SnowMeltCalcs As New SnowMeltWaterTempCalc
#End Region

    ''' <summary>The method's key, kept in projects.</summary>
    Public Shared ReadOnly Property MethodID As String
        Get
            Return "MANUALSNOWMELT"
        End Get
    End Property

    ''' <summary>The method's name.</summary>
    Public Shared ReadOnly Property MethodName As String
        Get
            Return "Manual Unit Load"
        End Get
    End Property

    Public Overridable ReadOnly Property ID As String Implements ISnowMeltMethod.ID, IProjectPropertyOperations.ID
        Get
            Return MethodID
        End Get
    End Property

    Public Overridable ReadOnly Property Name As String Implements ISnowMeltMethod.Name, IProjectPropertyOperations.Name
        Get
            Return MethodName
        End Get
    End Property

    ''' <summary>A load entered by hand carries no calculation to disclaim.</summary>
    Public ReadOnly Property Disclaimer As String Implements ISnowMeltMethod.Disclaimer, IProjectPropertyControlGroup.Disclaimer
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>The page the project's manual unit load is entered on (a page of its own for each asker: the wizard's and Project Settings' snow melt pages each keep theirs).</summary>
    Public ReadOnly Property DesignSettingsUI As IProjectPropertyUserControl Implements ISnowMeltMethod.DesignSettingsUI
        Get
            Return New SnowMeltMethodManual
        End Get
    End Property

    ''' <summary>The project's manual unit load.</summary>
    Public Function Load(radiantDefaults As RadiantDesignDefaults) As Measure(Of UnitPowerFlux) Implements ISnowMeltMethod.Load
        Return radiantDefaults.SnowMeltManualHeatloss
    End Function

    ''' <summary>The manual unit load of the area's project.</summary>
    Public Overridable Function Load(snowmeltArea As SnowMeltArea) As Measure(Of UnitPowerFlux) Implements ISnowMeltMethod.Load
        Return Load(snowmeltArea.Document.RadiantDesignDefaults)
    End Function

    ''' <summary>The manual unit load of the area's project.</summary>
    Public Overridable Function Load(snowmeltArea As QuickSnowMeltArea) As Measure(Of UnitPowerFlux) Implements ISnowMeltMethod.Load, SnowMeltLoadcalculations.Load
        Return Load(snowmeltArea.Document.RadiantDesignDefaults)
    End Function

    ''' <summary>Loads of this method are entered by hand: the project is marked so.</summary>
    Public Overridable Sub ValidateSettings(project As CADDocument) Implements ISnowMeltMethod.ValidateSettings, IProjectPropertyOperations.ValidateSettings, IRadiantSnowMeltMethod.ValidateSettings
        project.RadiantDesignDefaults.IsSnowmeltManualLoad = True
    End Sub

    ''' <summary>The method (the summary that shows it adds the colon to each name, and the unit load).</summary>
    Public Function ReportSummaryDefaults(project As CADDocument) As ReportItemCollection Implements ISnowMeltMethod.ReportSummaryDefaults
        Dim items As New ReportItemCollection
        items.AddNew("Load Calculation Method", Name)
        Return items
    End Function

    ''' <summary>The area's unit load.</summary>
    Public Function ReportSummary(snowmeltArea As SnowMeltArea) As ReportItemCollection Implements ISnowMeltMethod.ReportSummary
        Dim items As New ReportItemCollection
        items.AddNew("Unit Load:", LoopCADAddOnBase.MeasureInputTemplates.SnowMeltUnitLoadTemplate.ValueUnitsText(Load(snowmeltArea)))
        Return items
    End Function

    ''' <summary>The area's unit load.</summary>
    Public Function ReportSummary(snowmeltArea As QuickSnowMeltArea) As ReportItemCollection Implements ISnowMeltMethod.ReportSummary
        Dim items As New ReportItemCollection
        items.AddNew("Unit Load:", LoopCADAddOnBase.MeasureInputTemplates.SnowMeltUnitLoadTemplate.ValueUnitsText(Load(snowmeltArea)))
        Return items
    End Function

    ''' <summary>The method's name.</summary>
    Public Function ReportSummaryProjectWideSettings(project As CADDocument) As ReportItemCollection Implements ISnowMeltMethod.ReportSummaryProjectWideSettings
        Dim items As New ReportItemCollection
        items.AddNew("Load Calculation Method:", Name)
        Return items
    End Function

    ''' <summary>
    ''' Hand-entered loads are typed into the area's row; the method has no fields of its own to
    ''' show for a panel, so nothing opens.
    ''' </summary>
    Public Sub ShowPanelProperties(snowmelt As QuickSnowMeltArea) Implements ISnowMeltMethod.ShowPanelProperties, ISnowMeltMethodController.ShowPanelProperties
    End Sub

    ''' <summary>The manual method has no fields of its own when a panel is drawn.</summary>
    Public Function GetUnitLoadPropertyEditor() As SnowMeltMethod.ISnowMeltUnitLoadProperties Implements ISnowMeltMethod.GetUnitLoadPropertyEditor
        Return Nothing
    End Function

    ''' <summary>The water temperature calculation of snow melt panels.</summary>
    Public ReadOnly Property SnowMeltCalcs As SnowMeltWaterTempCalc Implements ISnowMeltMethod.SnowMeltCalcs, IRadiantSnowMeltMethod.SnowMeltCalcs
        Get
            Return m_SnowMeltCalcs
        End Get
    End Property

End Class

''' <summary>
''' Snow melt piping sized from the unit load each area is given: no load is calculated; an area
''' without its own load takes the project's manual unit load.
''' </summary>
Public Class PipeSizingSnowMeltMethod
    Inherits ManualSnowMeltMethod

    ''' <summary>The method's key, kept in projects.</summary>
    Public Shared Shadows ReadOnly Property MethodID As String
        Get
            Return "PIPESIZINGSNOWMELT"
        End Get
    End Property

    ''' <summary>The method's name.</summary>
    Public Shared Shadows ReadOnly Property MethodName As String
        Get
            Return "Pipe Sizing Only"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As String
        Get
            Return MethodID
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return MethodName
        End Get
    End Property

    ''' <summary>The area's own unit load when it was given one, else the project's.</summary>
    Public Overrides Function Load(snowmeltArea As SnowMeltArea) As Measure(Of UnitPowerFlux)
        If snowmeltArea.IsUserUnitLoad Then Return snowmeltArea.UnitLoad
        Return MyBase.Load(snowmeltArea)
    End Function

    ''' <summary>The area's own unit load when it was given one, else the project's.</summary>
    Public Overrides Function Load(snowmeltArea As QuickSnowMeltArea) As Measure(Of UnitPowerFlux)
        If snowmeltArea.IsUserUnitLoad Then Return snowmeltArea.UnitLoad
        Return MyBase.Load(snowmeltArea)
    End Function

    ''' <summary>Loads are given per area: the project is not marked as one hand-entered load.</summary>
    Public Overrides Sub ValidateSettings(project As CADDocument)
        project.RadiantDesignDefaults.IsSnowmeltManualLoad = False
    End Sub
End Class

''' <summary>
''' Snow melt loads by the ASHRAE method: the heat flux that melts the snow of the project's design
''' location at the chosen frequency (sensible and melting heat, and for the snow-free share of the
''' surface convection, radiation and evaporation), per area with the area's own snow-free ratio,
''' frequency, wind multiplier and characteristic length; an area given a load of its own keeps it.
''' </summary>
Public Class ASHRAESnowMeltMethod
    Implements ISnowMeltMethod, IProjectPropertyOperations, IProjectPropertyControlGroup, IRadiantSnowMeltMethod, ISnowMeltMethodController, SnowMeltLoadcalculations

#Region "Fields"
    Private ReadOnly m_SnowMeltCalcs As New SnowMeltWaterTempCalc
#End Region

    ''' <summary>The method's key, kept in projects.</summary>
    Public Shared ReadOnly Property MethodID As String
        Get
            Return "ASHRAESNOWMELT"
        End Get
    End Property

    ''' <summary>The method's name.</summary>
    Public Shared ReadOnly Property MethodName As String
        Get
            Return "ASHRAE Snow Melt Load"
        End Get
    End Property

    Public ReadOnly Property ID As String Implements ISnowMeltMethod.ID, IProjectPropertyOperations.ID
        Get
            Return MethodID
        End Get
    End Property

    Public ReadOnly Property Name As String Implements ISnowMeltMethod.Name, IProjectPropertyOperations.Name
        Get
            Return MethodName
        End Get
    End Property

    ''' <summary>What the calculated loads rest on (the group of the method's settings shows it too).</summary>
    Public ReadOnly Property Disclaimer As String Implements ISnowMeltMethod.Disclaimer, IProjectPropertyControlGroup.Disclaimer
        Get
            Return SnowMeltMethodASHRAEGroup.DisclaimerText
        End Get
    End Property

    ''' <summary>The page the project's location and design conditions are set on (a page of its own for each asker: the wizard's and Project Settings' snow melt pages each keep theirs).</summary>
    Public ReadOnly Property DesignSettingsUI As IProjectPropertyUserControl Implements ISnowMeltMethod.DesignSettingsUI
        Get
            Return New SnowMeltMethodASHRAE
        End Get
    End Property

#Region "Loads"
    ''' <summary>
    ''' The load at location for the given conditions; zero while the project has no location or
    ''' no characteristic length, as nothing can be worked out yet.
    ''' </summary>
    Private Shared Function LocationLoad(location As ASHRAESnowMeltLocation, snowFree As SnowFreeAreaRatio, confidence As SnowMeltConfidence,
                                         windMultiplier As Double, length As Measure(Of UnitLength)) As Measure(Of UnitPowerFlux)
        If location Is Nothing OrElse length Is Nothing OrElse length.RawValue <= 0 Then Return UnitPowerFlux.Zero
        Return location.Load(snowFree, confidence, windMultiplier, length)
    End Function

    ''' <summary>The project's default load, from its location and design conditions.</summary>
    Public Function Load(radiantDefaults As RadiantDesignDefaults) As Measure(Of UnitPowerFlux) Implements ISnowMeltMethod.Load
        Dim s = radiantDefaults.SnowMeltSettings
        Return LocationLoad(s.SnowMeltLocation, s.SnowFreeRatio, s.Confidence, s.WindSpeedMultiplier, s.ChatacteristicLength)
    End Function

    ''' <summary>The area's own load when it was given one, else the load for its conditions at the project's location.</summary>
    Public Function Load(snowmeltArea As SnowMeltArea) As Measure(Of UnitPowerFlux) Implements ISnowMeltMethod.Load
        If snowmeltArea.IsUserUnitLoad Then Return snowmeltArea.UnitLoad
        Return LocationLoad(snowmeltArea.Document.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation, snowmeltArea.SnowFreeRatio,
                            snowmeltArea.Confidence, snowmeltArea.WindspeedMultiplier, snowmeltArea.CharacteristicLength)
    End Function

    ''' <summary>The area's own load when it was given one, else the load for its conditions at the project's location.</summary>
    Public Function Load(snowmeltArea As QuickSnowMeltArea) As Measure(Of UnitPowerFlux) Implements ISnowMeltMethod.Load, SnowMeltLoadcalculations.Load
        If snowmeltArea.IsUserUnitLoad Then Return snowmeltArea.UnitLoad
        Return LocationLoad(snowmeltArea.Document.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation, snowmeltArea.SnowFreeRatio,
                            snowmeltArea.Confidence, snowmeltArea.WindSpeedMultiplier, snowmeltArea.CharacteristicLength)
    End Function
#End Region

    ''' <summary>Loads of this method are calculated: the project is not marked as one hand-entered load.</summary>
    Public Sub ValidateSettings(project As CADDocument) Implements ISnowMeltMethod.ValidateSettings, IProjectPropertyOperations.ValidateSettings, IRadiantSnowMeltMethod.ValidateSettings
        project.RadiantDesignDefaults.IsSnowmeltManualLoad = False
    End Sub

#Region "Reports"
    ''' <summary>The method, the location and conditions of the project (the summary that shows them adds the colon to each name, and the unit load).</summary>
    Public Function ReportSummaryDefaults(project As CADDocument) As ReportItemCollection Implements ISnowMeltMethod.ReportSummaryDefaults
        Dim items As New ReportItemCollection
        For Each item As ReportItem In ReportSummaryProjectWideSettings(project)
            items.AddNew(item.Name.TrimEnd(":"c), item.Value)
        Next
        Dim s = project.RadiantDesignDefaults.SnowMeltSettings
        items.AddNew("Snow Free Area Ratio", Belderio.EnumHelper.EnumHelper.GetDescription(s.SnowFreeRatio))
        items.AddNew("Frequency", Belderio.EnumHelper.EnumHelper.GetDescription(s.Confidence))
        items.AddNew("Wind Speed Multiplier", s.WindSpeedMultiplier.ToString("0.##"))
        Return items
    End Function

    ''' <summary>The area's conditions and unit load.</summary>
    Public Function ReportSummary(snowmeltArea As SnowMeltArea) As ReportItemCollection Implements ISnowMeltMethod.ReportSummary
        Dim items As New ReportItemCollection
        items.AddNew("Snow Free Area Ratio:", Belderio.EnumHelper.EnumHelper.GetDescription(snowmeltArea.SnowFreeRatio))
        items.AddNew("Frequency:", Belderio.EnumHelper.EnumHelper.GetDescription(snowmeltArea.Confidence))
        items.AddNew("Unit Load:", LoopCADAddOnBase.MeasureInputTemplates.SnowMeltUnitLoadTemplate.ValueUnitsText(Load(snowmeltArea)))
        Return items
    End Function

    ''' <summary>The area's conditions and unit load.</summary>
    Public Function ReportSummary(snowmeltArea As QuickSnowMeltArea) As ReportItemCollection Implements ISnowMeltMethod.ReportSummary
        Dim items As New ReportItemCollection
        items.AddNew("Snow Free Area Ratio:", Belderio.EnumHelper.EnumHelper.GetDescription(snowmeltArea.SnowFreeRatio))
        items.AddNew("Frequency:", Belderio.EnumHelper.EnumHelper.GetDescription(snowmeltArea.Confidence))
        items.AddNew("Unit Load:", LoopCADAddOnBase.MeasureInputTemplates.SnowMeltUnitLoadTemplate.ValueUnitsText(Load(snowmeltArea)))
        Return items
    End Function

    ''' <summary>The method and the project's design location.</summary>
    Public Function ReportSummaryProjectWideSettings(project As CADDocument) As ReportItemCollection Implements ISnowMeltMethod.ReportSummaryProjectWideSettings
        Dim items As New ReportItemCollection
        items.AddNew("Load Calculation Method:", Name)
        Dim location = project.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation
        items.AddNew("Design Location:", If(location Is Nothing, "(none)", location.Name & ", " & location.State))
        Return items
    End Function
#End Region

#Region "Panel properties"
    ''' <summary>
    ''' Opens the area's snow melt conditions (snow-free ratio, frequency, wind, length) with the
    ''' load they give; OK writes them to the area.
    ''' </summary>
    Public Sub ShowPanelProperties(snowmelt As QuickSnowMeltArea) Implements ISnowMeltMethod.ShowPanelProperties, ISnowMeltMethodController.ShowPanelProperties
        Using dialog As New Form With {.Text = "Snow Melt Load", .FormBorderStyle = FormBorderStyle.FixedDialog,
                                       .StartPosition = FormStartPosition.CenterParent, .MinimizeBox = False, .MaximizeBox = False,
                                       .ShowInTaskbar = False, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
            Dim editor As New SnowMeltMethod.ASHRAESnowMeltLoadPropertiesControl With {.Dock = DockStyle.Top}
            editor.Initialize(snowmelt)
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            buttons.Controls.Add(cancel)
            buttons.Controls.Add(ok)
            dialog.Controls.Add(editor)
            dialog.Controls.Add(buttons)
            dialog.AcceptButton = ok
            dialog.CancelButton = cancel
            If dialog.ShowDialog() = DialogResult.OK Then editor.UpdateSnowMelt()
        End Using
    End Sub

    ''' <summary>The fields of an area's conditions, shown when a snow melt panel is drawn.</summary>
    Public Function GetUnitLoadPropertyEditor() As SnowMeltMethod.ISnowMeltUnitLoadProperties Implements ISnowMeltMethod.GetUnitLoadPropertyEditor
        Return New SnowMeltMethod.ASHRAESnowMeltLoadPropertiesControl
    End Function
#End Region

    ''' <summary>The water temperature calculation of snow melt panels.</summary>
    Public ReadOnly Property SnowMeltCalcs As SnowMeltWaterTempCalc Implements ISnowMeltMethod.SnowMeltCalcs, IRadiantSnowMeltMethod.SnowMeltCalcs
        Get
            Return m_SnowMeltCalcs
        End Get
    End Property

End Class

''' <summary>
''' The ASHRAE snow melt settings as a group: the ASHRAE method, whose ID names the settings' help link
''' and whose disclaimer is shown under them.
''' </summary>
Public Class SnowMeltMethodASHRAEGroup
    Inherits ASHRAESnowMeltMethod

    ''' <summary>The text of the ASHRAE method's disclaimer.</summary>
    Public Const DisclaimerText As String =
        "Snow melt loads are calculated by the ASHRAE method from the snowfall, air temperature and wind " &
        "recorded at the chosen design location for the selected frequency. Local conditions (exposure, " &
        "drifting, shading) are not accounted for; review the loads for the site."
End Class
