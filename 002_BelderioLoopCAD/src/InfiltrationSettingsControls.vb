Imports System.ComponentModel
Imports Belderio.Units
Imports Belderio.Units.Templates
Imports Belderio.UI
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss

''' <summary>
''' A settings tab for one heat loss method's infiltration inputs, with the mechanical
''' ventilation below them. Handed settings by Init, it edits them in place (the new project
''' wizard); otherwise ReadProperties edits a copy of the current document's settings and
''' ApplyProperties writes that copy back as one undoable change.
''' </summary>
<DesignerCategory("Code")>
Public MustInherit Class InfiltrationSettingsControlBase
    Inherits UserControl
    Implements ISettingsTab

#Region "Fields"
    Private m_Settings As InfiltrationSettings
    Private m_Initialized As Boolean
    Private ReadOnly m_Fields As TableLayoutPanel
    Private ReadOnly m_VentilationGroup As GroupBox
    Private ReadOnly m_Ventilation As TableLayoutPanel
#End Region

    Public Sub New()
        AutoSize = True
        m_Fields = NewTable()
        m_Ventilation = NewTable()
        m_VentilationGroup = New GroupBox With {.Text = "Mechanical ventilation", .AutoSize = True}
        m_VentilationGroup.Controls.Add(m_Ventilation)
        Dim infiltration As New GroupBox With {.Text = "Infiltration", .AutoSize = True}
        infiltration.Controls.Add(m_Fields)
        Dim flow As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True, .WrapContents = False, .Dock = DockStyle.Fill}
        flow.Controls.Add(infiltration)
        flow.Controls.Add(m_VentilationGroup)
        Controls.Add(flow)
    End Sub

    Private Shared Function NewTable() As TableLayoutPanel
        ' Placed, not docked: a group box sizes itself to what it holds only when it is not docked in it.
        Return New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Location = New Point(6, 19)}
    End Function

#Region "Properties"
    ''' <summary>The settings the fields edit.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Settings As InfiltrationSettings
        Get
            Return m_Settings
        End Get
    End Property

    ''' <summary>False hides the mechanical ventilation fields.</summary>
    Public Property ShowVentilation As Boolean
        Get
            Return m_VentilationGroup.Visible
        End Get
        Set(value As Boolean)
            m_VentilationGroup.Visible = value
        End Set
    End Property

    ''' <summary>The input templates of the present unit system.</summary>
    Protected Shared ReadOnly Property Templates As InputTemplates
        Get
            Return New InputTemplates(App.AW.MeasureDisplayTemplates)
        End Get
    End Property
#End Region

#Region "Fields to edit"
    ''' <summary>Adds the method's own infiltration fields for settings.</summary>
    Protected MustOverride Sub AddInfiltrationFields(settings As InfiltrationSettings)

    ''' <summary>Adds the ventilation fields; the project's mechanical ventilation unless overridden.</summary>
    Protected Overridable Sub AddVentilationFields(settings As InfiltrationSettings)
        For Each item In {New With {.Name = "Heating", .Data = settings.HeatingVentilation}, New With {.Name = "Cooling", .Data = settings.CoolingVentilation}}
            If item.Data Is Nothing Then Continue For
            AddMeasure(item.Name & " HRV capacity:", item.Data, "HRVCapacity", Templates.VentilationTemplate, True)
            AddNumber(item.Name & " HRV sensible efficiency (%):", item.Data, "HRVSensibleEfficiency", 0, 100, 0, True)
            AddMeasure(item.Name & " other supply air:", item.Data, "OtherSuppliedAirFlow", Templates.VentilationTemplate, True)
            AddMeasure(item.Name & " other exhaust air:", item.Data, "OtherExhaustAirFlow", Templates.VentilationTemplate, True)
        Next
    End Sub

    ''' <summary>A row of the infiltration (or ventilation) fields: the label and its field.</summary>
    Protected Sub AddRow(label As String, field As Control, ventilation As Boolean)
        Dim table = If(ventilation, m_Ventilation, m_Fields)
        table.RowCount = table.Controls.Count \ 2 + 1
        table.Controls.Add(New Label With {.Text = label, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, table.RowCount - 1)
        table.Controls.Add(field, 1, table.RowCount - 1)
    End Sub

    ''' <summary>A drop-down of an enum property of source, written when another member is picked.</summary>
    Protected Sub AddChoice(label As String, source As Object, propertyName As String, Optional ventilation As Boolean = False)
        Dim prop = TypeDescriptor.GetProperties(source).Find(propertyName, False)
        Dim combo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 260, .DisplayMember = "Value"}
        Dim current = prop.GetValue(source)
        For Each item As KeyValuePair(Of [Enum], String) In Belderio.EnumHelper.EnumHelper.EnumToList(prop.PropertyType)
            combo.Items.Add(item)
            If item.Key.Equals(current) Then combo.SelectedItem = item
        Next
        AddRow(label, combo, ventilation)
        AddHandler combo.SelectionChangeCommitted, Sub() prop.SetValue(source, CType(combo.SelectedItem, KeyValuePair(Of [Enum], String)).Key)
    End Sub

    ''' <summary>A drop-down of the items, showing and writing the property of source.</summary>
    Protected Sub AddChoice(Of T)(label As String, source As Object, propertyName As String, items As IList(Of T), matches As Func(Of T, T, Boolean))
        Dim prop = TypeDescriptor.GetProperties(source).Find(propertyName, False)
        Dim combo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 260}
        Dim current = CType(prop.GetValue(source), T)
        For Each item In items
            combo.Items.Add(item)
            If current IsNot Nothing AndAlso matches(item, current) Then combo.SelectedItem = item
        Next
        AddRow(label, combo, False)
        AddHandler combo.SelectionChangeCommitted, Sub() prop.SetValue(source, combo.SelectedItem)
    End Sub

    ''' <summary>A number field for an Integer or Double property of source.</summary>
    Protected Sub AddNumber(label As String, source As Object, propertyName As String, min As Decimal, max As Decimal, decimals As Integer, Optional ventilation As Boolean = False)
        Dim prop = TypeDescriptor.GetProperties(source).Find(propertyName, False)
        Dim box As New NumericUpDown With {.Minimum = min, .Maximum = max, .DecimalPlaces = decimals, .Width = 100}
        box.Increment = CDec(If(decimals = 0, 1, 10 ^ -decimals))
        box.Value = Math.Min(max, Math.Max(min, CDec(prop.GetValue(source))))
        AddRow(label, box, ventilation)
        AddHandler box.ValueChanged, Sub() prop.SetValue(source, Convert.ChangeType(box.Value, prop.PropertyType))
    End Sub

    ''' <summary>A measure field for a property of source, typed through template.</summary>
    Protected Sub AddMeasure(label As String, source As Object, propertyName As String, template As IMeasureInputTemplate, Optional ventilation As Boolean = False)
        Dim box As New MeasureInputTextBox With {.Width = 140}
        AddRow(label, box, ventilation)
        box.BindValue(source, propertyName, template)
    End Sub

    ''' <summary>A link under the fields above that opens show's window with their details.</summary>
    Protected Sub AddDetails(text As String, show As Action)
        Dim link As New LinkLabel With {.Text = text, .AutoSize = True}
        AddHandler link.LinkClicked, Sub() show()
        AddRow("", link, False)
    End Sub

    ''' <summary>Shows settings in the fields; they edit it from now on.</summary>
    Protected Sub ShowSettings(settings As InfiltrationSettings)
        m_Settings = settings
        Clear()
        If settings Is Nothing Then Return
        m_Fields.SuspendLayout()
        m_Ventilation.SuspendLayout()
        AddInfiltrationFields(settings)
        AddVentilationFields(settings)
        m_Ventilation.ResumeLayout()
        m_Fields.ResumeLayout()
    End Sub

    ''' <summary>Edits settings in place from now on; ReadProperties and ApplyProperties then leave the document alone.</summary>
    Protected Sub InitSettings(settings As InfiltrationSettings)
        m_Initialized = True
        ShowSettings(settings)
    End Sub
#End Region

#Region "ISettingsTab"
    Private ReadOnly Property ISettingsTabID As String Implements ISettingsTab.ID
        Get
            Return "INFILTRATIONSETTINGS"
        End Get
    End Property

    Private ReadOnly Property ISettingsTabTabName As String Implements ISettingsTab.TabName
        Get
            Return "Infiltration"
        End Get
    End Property

    Private ReadOnly Property ISettingsTabDescription As String Implements ISettingsTab.Description
        Get
            Return "Infiltration and ventilation of the building."
        End Get
    End Property

    Private ReadOnly Property ISettingsTabTabEnabled As Boolean Implements ISettingsTab.TabEnabled
        Get
            Return True
        End Get
    End Property

    ''' <summary>Without Init, shows a copy of the current document's settings.</summary>
    Public Sub ReadProperties() Implements ISettingsTab.ReadProperties
        If m_Initialized Then Return
        Dim working As New InfiltrationSettings
        working.RestoreState(App.AW.CurrentDocument.InfiltrationSettings.SaveState)
        ShowSettings(working)
    End Sub

    ''' <summary>Without Init, writes a changed copy back into the current document as one undoable change.</summary>
    Public Sub ApplyProperties() Implements ISettingsTab.ApplyProperties
        If m_Initialized OrElse m_Settings Is Nothing Then Return
        Dim document = App.AW.CurrentDocument
        If m_Settings.SaveState.IsEqualTo(document.InfiltrationSettings.SaveState) Then Return
        App.AW.BeginTransaction("Edit Infiltration Settings")
        document.UndoManager.PushObjectToUndoStack(document.InfiltrationSettings)
        document.InfiltrationSettings.RestoreState(m_Settings.SaveState)
        App.AW.CommitTransaction()
    End Sub

    ''' <summary>The fields only take valid entries.</summary>
    Public Function ValidateTab() As Boolean Implements ISettingsTab.ValidateTab
        Return True
    End Function

    ''' <summary>Removes the fields.</summary>
    Public Sub Clear() Implements ISettingsTab.Clear
        For Each table In {m_Fields, m_Ventilation}
            For Each c In table.Controls.Cast(Of Control).ToList
                c.Dispose()
            Next
            table.Controls.Clear()
            table.RowCount = 0
        Next
    End Sub
#End Region

End Class

''' <summary>Infiltration by the ASHRAE effective leakage area model: envelope tightness and fireplaces.</summary>
<DesignerCategory("Code")>
Public Class InfiltrationSettingsASHRAEControl
    Inherits InfiltrationSettingsControlBase

    ''' <summary>Edits settings in place; project is not needed by these fields.</summary>
    Public Sub Init(settings As InfiltrationSettings, project As CADDocument)
        InitSettings(settings)
    End Sub

    Protected Overrides Sub AddInfiltrationFields(settings As InfiltrationSettings)
        AddChoice("Construction:", settings.ASHRAE, "ConstructionCategory", HeatLoss.ASHRAE.UnitLeakage.UnitLeakageAreaItem.Items, Function(a, b) a.Name = b.Name)
        AddDetails("Unit leakage areas...", Sub()
                                                Using popup As New UnitLeakageAreasPopup
                                                    popup.ShowDialog(Me)
                                                End Using
                                            End Sub)
        AddNumber("Fireplaces:", settings.ASHRAE, "NumFirePlaces", 0, 20, 0)
    End Sub
End Class

''' <summary>Infiltration by CSA F280 air change tables: building, exposure, storeys and type.</summary>
<DesignerCategory("Code")>
Public Class InfiltrationSettingsCSAControl
    Inherits InfiltrationSettingsControlBase

    ''' <summary>Edits settings in place.</summary>
    Public Sub Init(settings As InfiltrationSettings)
        InitSettings(settings)
    End Sub

    Protected Overrides Sub AddInfiltrationFields(settings As InfiltrationSettings)
        If settings.CSA Is Nothing Then settings.CSA = New HeatLoss.CSA.CSAInfiltrationSettings
        AddChoice("Construction:", settings.CSA, "BuildingCategory")
        AddChoice("Exposure:", settings.CSA, "ExposureCategory")
        AddChoice("Storeys:", settings.CSA, "StoreyCategory")
        AddChoice("Building type:", settings.CSA, "BuildingType")
    End Sub
End Class

''' <summary>
''' Manual J infiltration: tightness, storeys, shielding, exposure, fireplaces, the method
''' (air changes, blower door) and its values; the ventilation shown is Manual J's own.
''' </summary>
<DesignerCategory("Code")>
Public Class InfiltrationManualJControl
    Inherits InfiltrationSettingsControlBase

    Private m_ManualJ As ManualJDesignSettings
    Private m_Project As CADDocument
    Private m_WizardMode As Boolean

    ''' <summary>
    ''' Edits settings in place, with the heating and cooling ventilation of manualJ; as the
    ''' new project wizard's page (wizardMode) the ventilation is hidden.
    ''' </summary>
    Public Sub Init(project As CADDocument, settings As InfiltrationSettings, manualJ As ManualJDesignSettings, wizardMode As Boolean)
        m_ManualJ = manualJ
        m_Project = project
        m_WizardMode = wizardMode
        InitSettings(settings)
        ShowVentilation = Not wizardMode
    End Sub

    Protected Overrides Sub AddInfiltrationFields(settings As InfiltrationSettings)
        Dim j = settings.ManualJ
        AddChoice("Method:", j, "InfiltrationMethod")
        AddChoice("Construction:", j, "ConstructionCategory")
        AddDetails("Construction categories...", Sub()
                                                     Using popup As New ConstructionDetailsPopup
                                                         popup.ShowDialog(Me)
                                                     End Using
                                                 End Sub)
        AddNumber("Storeys:", j, "Storeys", 1, 10, 0)
        AddChoice("Wind shielding:", j, "WindShielding")
        AddDetails("Wind shielding classes...", Sub()
                                                    Using popup As New MJWindShieldingDetailsPopup(j.ExposureCategory)
                                                        popup.ShowDialog()
                                                    End Using
                                                End Sub)
        AddChoice("Exposure:", j, "ExposureCategory")
        AddNumber("Fireplaces:", j, "NumFirePlaces", 0, 20, 0)
        AddChoice("Fireplace:", j, "FireplaceCategory")
        If j.BlowerDoorData Is Nothing Then j.BlowerDoorData = New HeatLoss.ManualJ.JBlowerDoorData
        AddNumber("Blower door C (CFM/Paⁿ):", j.BlowerDoorData, "Test_C_Value", 0, 100000, 2)
        AddNumber("Blower door n:", j.BlowerDoorData, "Test_n_Value", 0.5D, 1, 2)
        AddNumber("Maximum air changes per hour:", j, "MaxACH", 0, 100, 2)
        AddMeasure("Maximum air changes at 50 Pa:", j, "MaxACH50", Templates.AirChangesInputTemplate)
        AddDetails("Infiltration details for Manual J...", Sub()
                                                               Using popup As New MJInfiltrationDetailsPopup
                                                                   popup.ShowDialog(Me)
                                                               End Using
                                                           End Sub)
        AddFreshAir()
    End Sub

    ''' <summary>The project's fresh air: air changes or a flow, as the mode chosen (InfiltrationManualJFreshAirController).</summary>
    Private Sub AddFreshAir()
        Dim project = If(m_Project, App.AW.CurrentDocument)
        If project Is Nothing Then Return
        Dim mode As New DevComponents.DotNetBar.Controls.ComboBoxEx With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 120}
        Dim airChanges As New MeasureInputTextBox With {.Width = 120}
        Dim flow As New MeasureInputTextBox With {.Width = 120}
        Dim fields As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        fields.Controls.AddRange(New Control() {mode, airChanges, flow})
        AddRow("Fresh air:", fields, False)
        Dim controller As New InfiltrationManualJFreshAirController(mode, airChanges, flow)
        controller.Initialize(project, m_WizardMode)
        controller.Bind()
        AddHandler mode.SelectionChangeCommitted, Sub() controller.Toggle()
    End Sub

    Protected Overrides Sub AddVentilationFields(settings As InfiltrationSettings)
        Dim manualJ = If(m_ManualJ, App.AW.CurrentDocument.DesignSettings.ManualJ)
        For Each item In {New With {.Name = "Heating", .Data = CObj(manualJ.JHeatingVentilation)}, New With {.Name = "Cooling", .Data = CObj(manualJ.JCoolingVentilation)}}
            If item.Data Is Nothing Then Continue For
            AddChoice(item.Name & " ventilation:", item.Data, "VentilationType", True)
            AddMeasure(item.Name & " rate:", item.Data, "Rate", Templates.VentilationTemplate, True)
            AddMeasure(item.Name & " ventilator rate:", item.Data, "VentilatorRate", Templates.VentilationTemplate, True)
            AddMeasure(item.Name & " exhaust:", item.Data, "Exhaust", Templates.VentilationTemplate, True)
        Next
    End Sub
End Class

''' <summary>Infiltration by the CSA F280-12 AIM-2 model: the house, its air tightness, shielding and flues.</summary>
<DesignerCategory("Code")>
Public Class InfiltrationSettingsCSA2012
    Inherits InfiltrationSettingsControlBase

    ''' <summary>The equivalent leakage area: in² or cm².</summary>
    Public Shared ReadOnly Property AreaTemplate As MeasureInputTemplate(Of UnitArea)
        Get
            If App.AW.MeasureDisplayTemplates.UnitSystem = UnitSystem.Metric Then Return New MeasureInputTemplate(Of UnitArea)(UnitArea.Centimeters2, "#,##0")
            Return New MeasureInputTemplate(Of UnitArea)(UnitArea.Inches2, "#,##0.0")
        End Get
    End Property

    ''' <summary>Edits settings in place; as the new project wizard's page (wizardMode) the ventilation is hidden.</summary>
    Public Sub Init(settings As InfiltrationSettings, project As CADDocument, wizardMode As Boolean)
        InitSettings(settings)
        ShowVentilation = Not wizardMode
    End Sub

    Protected Overrides Sub AddInfiltrationFields(settings As InfiltrationSettings)
        Dim a = settings.AIM2
        AddChoice("Storeys:", a, "NumStories")
        AddChoice("Building type:", a, "ProjectBuildingType")
        AddChoice("Foundation:", a, "BuildingFoundation")
        AddChoice("Air tightness:", a, "BuildingAirTightness")
        AddMeasure("Air changes at 50 Pa:", a, "ACH_50Pa", Templates.AirChangesInputTemplate)
        AddMeasure("Equivalent leakage area:", a, "ELAUser", AreaTemplate)
        AddChoice("Leakage area pressure:", a, "ELAPressureOption")
        AddMeasure("Highest ceiling height:", a, "HighestCeilingHeight", Templates.CeilingHeightInputTemplate)
        AddChoice("Site:", a, "BuildingSite")
        AddChoice("Wall shielding:", a, "WallsShielding")
        AddChoice("Flue shielding:", a, "FlueShielding")
        For i = 1 To 4
            AddMeasure("Flue " & i & " diameter:", a, "Flue" & i & "Diameter", Templates.GenericLengthTemplate)
        Next
    End Sub
End Class
