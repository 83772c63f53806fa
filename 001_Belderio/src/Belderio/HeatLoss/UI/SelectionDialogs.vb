' Gives a list-picking form that several dialogs inherit: each subclass passes its items and a
' text function to SetItems, shows the form, and reads the choice back through SelectedItem, which
' unwraps the entry picked. The base keeps the full item list and rebuilds the visible list from
' it whenever the filter text changes, matching against the same text it displays. Subclasses add
' their own panels docked at the bottom and their own ShowDialog or Initialize methods. The design
' location dialog also keeps its temperature boxes in step with the selection and, on OK, may
' return a custom copy of the location picked.
Imports System.ComponentModel
Imports System.Globalization
Imports Belderio.Units
Imports Belderio.UI
Imports Belderio.HeatLoss
Imports Belderio.HeatLoss.ASHRAE.SnowMelting

Namespace Belderio.Heatloss.UI
    ''' <summary>
    ''' A dialog listing items with a filter box above the list and OK and Cancel below.
    ''' Double-clicking an item accepts it.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class ListSelectionDialog
        Inherits Form

        ''' <summary>
        ''' Protected so subclasses can hide it where filtering is not wanted.
        ''' </summary>
        Protected ReadOnly FilterBox As New TextBox With {.Dock = DockStyle.Top}
        Protected ReadOnly ItemList As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
        Protected ReadOnly ButtonPanel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
        Private ReadOnly m_Cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Private ReadOnly m_OK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        ''' <summary>
        ''' Every item given to SetItems, in order; the list box holds only the ones passing the
        ''' filter, each wrapped in a ListEntry.
        ''' </summary>
        Private m_All As New List(Of Object)
        Private m_Text As Func(Of Object, String) = Function(o) o.ToString

        Public Sub New()
            Size = New Size(480, 420)
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            ButtonPanel.Controls.AddRange(New Control() {m_Cancel, m_OK})
            ' The Fill-docked list is added first so it takes only the space left over by the Top
            ' and Bottom docked panels, including the ones subclasses add later.
            Controls.Add(ItemList)
            Controls.Add(FilterBox)
            Controls.Add(ButtonPanel)
            AcceptButton = m_OK
            CancelButton = m_Cancel
            ' Each change to the filter text rebuilds the list from m_All, and clearing the items
            ' drops any selection.
            AddHandler FilterBox.TextChanged, Sub() Fill()
            ' A double-click accepts only when an item is selected; otherwise the dialog stays
            ' open.
            AddHandler ItemList.DoubleClick, Sub()
                                                 If ItemList.SelectedItem IsNot Nothing Then
                                                     DialogResult = DialogResult.OK
                                                     Close()
                                                 End If
                                             End Sub
        End Sub

        ''' <summary>Shows <paramref name="items"/> (as <paramref name="text"/> gives them) with <paramref name="current"/> selected.</summary>
        Protected Sub SetItems(items As IEnumerable, text As Func(Of Object, String), current As Object)
            ' ToList takes a snapshot, so items added to the source afterwards appear only after
            ' SetItems runs again.
            m_All = items.Cast(Of Object).ToList
            m_Text = text
            ' Fill runs before the lookup, so current is sought among entries built from the new
            ' list. The match is by reference (Is), which is why callers look current up in their
            ' own list before passing it.
            Fill()
            If current IsNot Nothing Then
                For Each o In ItemList.Items
                    If CType(o, ListEntry).Item Is current Then ItemList.SelectedItem = o
                Next
            End If
        End Sub

        ''' <summary>The item selected, or Nothing.</summary>
        Protected ReadOnly Property SelectedItem As Object
            Get
                ' The list box holds ListEntry wrappers, so callers get back the original object,
                ' or Nothing when there is no selection.
                Return If(ItemList.SelectedItem Is Nothing, Nothing, CType(ItemList.SelectedItem, ListEntry).Item)
            End Get
        End Property

        ''' <summary>
        ''' Keeps an item when the trimmed filter is empty or occurs anywhere in its display text,
        ''' ignoring case; for example, a filter of " edm " becomes "edm", keeping "Edmonton ..."
        ''' and dropping "Calgary ...". BeginUpdate and EndUpdate keep the box from redrawing once
        ''' per added item.
        ''' </summary>
        Private Sub Fill()
            Dim filter = FilterBox.Text.Trim
            ItemList.BeginUpdate()
            ItemList.Items.Clear()
            For Each o In m_All
                Dim t = m_Text(o)
                If filter.Length = 0 OrElse t.IndexOf(filter, StringComparison.CurrentCultureIgnoreCase) >= 0 Then ItemList.Items.Add(New ListEntry(o, t))
            Next
            ItemList.EndUpdate()
        End Sub

        ''' <summary>
        ''' Holds the display text computed once in Fill, so the list shows exactly the string the
        ''' filter was matched against.
        ''' </summary>
        Private Class ListEntry
            Public ReadOnly Item As Object
            Private ReadOnly m_Text As String

            Public Sub New(item As Object, text As String)
                Me.Item = item
                m_Text = text
            End Sub

            Public Overrides Function ToString() As String
                Return m_Text
            End Function
        End Class

        ''' <summary>A temperature as text in the unit system's degrees.</summary>
        Protected Shared Function TempText(t As Measure(Of UnitTemperature), system As UnitSystem) As String
            ' A missing temperature shows as "-" rather than failing the conversion.
            If t Is Nothing Then Return "-"
            ' Metric gives Celsius with at most one decimal; any other system gives Fahrenheit.
            ' For example, a measure of -20 °C shows as "-20 °C", or otherwise as "-4 °F".
            If system = UnitSystem.Metric Then Return t.ConvertTo(UnitTemperature.Celcius).ToString("0.#", CultureInfo.CurrentCulture) & " °C"
            Return t.ConvertTo(UnitTemperature.Fahernheit).ToString("0.#", CultureInfo.CurrentCulture) & " °F"
        End Function
    End Class

    ''' <summary>
    ''' Picks a design location from a list; unless the list is the only choice, the heating and
    ''' cooling design temperatures can be changed, which makes a custom location based on the one picked.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class CustomDesignLocationSelectionDialog
        Inherits ListSelectionDialog

        Private ReadOnly m_Heating As New TextBox With {.Width = 60}
        Private ReadOnly m_Cooling As New TextBox With {.Width = 60}
        Private ReadOnly m_EditPanel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        ''' <summary>
        ''' Chooses the degree unit used by Number and by the edited temperatures; set at the start
        ''' of each ShowDialog.
        ''' </summary>
        Private m_System As UnitSystem
        ''' <summary>
        ''' Set only after the dialog closes, so it is Nothing while the dialog is open.
        ''' </summary>
        Private m_Selected As DesignLocation

        Public Sub New()
            Text = "Select Design Location"
            m_EditPanel.Controls.AddRange(New Control() {New Label With {.Text = "Heating design:", .AutoSize = True}, m_Heating, New Label With {.Text = "Cooling design:", .AutoSize = True}, m_Cooling})
            Controls.Add(m_EditPanel)
            ' Refreshes the temperature boxes on every selection change, including the ones made
            ' by SetItems and by filtering.
            AddHandler ItemList.SelectedIndexChanged, Sub() ShowTemps()
        End Sub

        ''' <summary>The location chosen (a custom copy where its temperatures were changed); Nothing after Cancel.</summary>
        Public ReadOnly Property SelectedLocation As DesignLocation
            Get
                Return m_Selected
            End Get
        End Property

        ''' <summary>Shows the locations with <paramref name="current"/> selected; with <paramref name="listOnly"/> the temperatures cannot be changed.</summary>
        Public Overloads Function ShowDialog(owner As IWin32Window, current As DesignLocation, locations As DesignLocationCollection, unitSystem As UnitSystem, Optional listOnly As Boolean = False) As DialogResult
            ' Must come before SetItems: selecting current raises SelectedIndexChanged, and
            ' ShowTemps formats through Number, which reads m_System.
            m_System = unitSystem
            m_EditPanel.Visible = Not listOnly
            Dim start = If(current Is Nothing, Nothing, locations.FindEquivalentLocation(current))
            ' Each entry reads as the location's own text followed by its heating and cooling
            ' design temperatures in the chosen system, for example "... (-20 °C / 30 °C)"; the
            ' filter matches this whole text.
            SetItems(locations, Function(o) CType(o, DesignLocation).ToString & "   (" & TempText(CType(o, DesignLocation).OutdoorHeatingDesignTemp, unitSystem) & " / " & TempText(CType(o, DesignLocation).OutdoorCoolingDesignTemp, unitSystem) & ")", start)
            Dim result = MyBase.ShowDialog(owner)
            ' Cleared before the result is checked, so a Cancel does not leave a choice from an
            ' earlier showing.
            m_Selected = Nothing
            If result = DialogResult.OK AndAlso SelectedItem IsNot Nothing Then m_Selected = WithEditedTemps(CType(SelectedItem, DesignLocation))
            Return result
        End Function

        Private Sub ShowTemps()
            Dim l = TryCast(SelectedItem, DesignLocation)
            ' With nothing selected both boxes are blanked.
            m_Heating.Text = If(l Is Nothing, "", Number(l.OutdoorHeatingDesignTemp))
            m_Cooling.Text = If(l Is Nothing, "", Number(l.OutdoorCoolingDesignTemp))
        End Sub

        Private Function Number(t As Measure(Of UnitTemperature)) As String
            If t Is Nothing Then Return ""
            ' Uses the same one-decimal, current-culture text that WithEditedTemps compares
            ' against to decide whether a box was edited.
            Return t.ConvertTo(If(m_System = UnitSystem.Metric, UnitTemperature.Celcius, UnitTemperature.Fahernheit)).ToString("0.#", CultureInfo.CurrentCulture)
        End Function

        Private Function WithEditedTemps(l As DesignLocation) As DesignLocation
            ' The picked object comes back unchanged when the panel is not visible or both boxes
            ' still equal the location's own formatted text. The comparison is of text: leaving
            ' "-20.3" keeps the original, while typing "-20.30" counts as a change and makes a
            ' custom copy.
            If Not m_EditPanel.Visible OrElse (m_Heating.Text = Number(l.OutdoorHeatingDesignTemp) AndAlso m_Cooling.Text = Number(l.OutdoorCoolingDesignTemp)) Then Return l
            Dim unit = If(m_System = UnitSystem.Metric, UnitTemperature.Celcius, UnitTemperature.Fahernheit)
            ' The copy comes from CreateCustom on the picked location; a box whose text does not
            ' parse leaves that temperature as the copy already has it.
            Dim custom = l.CreateCustom("User")
            Dim v As Double
            ' The number is read in the displayed unit, so 5 typed under the metric system becomes
            ' 5 °C.
            If Double.TryParse(m_Heating.Text, NumberStyles.Float, CultureInfo.CurrentCulture, v) Then custom.OutdoorHeatingDesignTemp = v * unit
            If Double.TryParse(m_Cooling.Text, NumberStyles.Float, CultureInfo.CurrentCulture, v) Then custom.OutdoorCoolingDesignTemp = v * unit
            Return custom
        End Function
    End Class

    ''' <summary>Picks a snow melt weather station.</summary>
    <DesignerCategory("Code")>
    Public Class SnowMeltSelectionDialog
        Inherits ListSelectionDialog

        Private m_Selected As ASHRAESnowMeltLocation

        Public Sub New()
            Text = "Select Snow Melt Design Location"
        End Sub

        ''' <summary>The station chosen; Nothing after Cancel.</summary>
        Public ReadOnly Property SelectedLocation As ASHRAESnowMeltLocation
            Get
                Return m_Selected
            End Get
        End Property

        ''' <summary>Shows the stations with the one of <paramref name="current"/>'s number selected.</summary>
        Public Overloads Function ShowDialog(owner As IWin32Window, current As ASHRAESnowMeltLocation, locations As ASHRAESnowMeltLocationCollection, unitSystem As UnitSystem) As DialogResult
            ' Matching by ID selects the right station even when current is a different object
            ' from the one in the collection.
            Dim start = If(current Is Nothing, Nothing, locations.FirstOrDefault(Function(l) l.ID = current.ID))
            SetItems(locations, Function(o) CType(o, ASHRAESnowMeltLocation).ToString & "   (" & CType(o, ASHRAESnowMeltLocation).ID & ")", start)
            Dim result = MyBase.ShowDialog(owner)
            ' Only OK keeps a choice; TryCast gives Nothing when no station is selected.
            m_Selected = If(result = DialogResult.OK, TryCast(SelectedItem, ASHRAESnowMeltLocation), Nothing)
            Return result
        End Function
    End Class

    ''' <summary>Picks a slab material; the list shows each one's conductivity.</summary>
    <DesignerCategory("Code")>
    Public Class SlabMaterialSelectionDialog
        Inherits ListSelectionDialog

        Public Sub New()
            Text = "Select Slab Material"
        End Sub

        ''' <summary>The material chosen.</summary>
        Public ReadOnly Property SelectedMaterial As BuildingMaterial
            Get
                ' Reads the list selection directly, so it reflects whatever is selected when it
                ' is read.
                Return TryCast(SelectedItem, BuildingMaterial)
            End Get
        End Property

        ''' <summary>Lists <paramref name="materials"/>, the conductivity through <paramref name="template"/>, with <paramref name="current"/> (or one of its name) selected.</summary>
        Public Sub Initialize(materials As List(Of BuildingMaterial), template As IMeasureInputTemplate, current As BuildingMaterial)
            ' Matches by reference first, then by name, so an equal material loaded separately is
            ' still selected.
            Dim start = If(current Is Nothing, Nothing, materials.FirstOrDefault(Function(m) m Is current OrElse m.Name = current.Name))
            ' Without a template each entry shows only the material's name; with one it adds the
            ' conductivity formatted with its units.
            SetItems(materials, Function(o) CType(o, BuildingMaterial).Name & If(template Is Nothing, "", "   (k = " & template.Format(CType(o, BuildingMaterial).Conductivity) & " " & template.UnitsText & ")"), start)
        End Sub
    End Class

    ''' <summary>Picks a Manual J slab on grade configuration and its insulation.</summary>
    <DesignerCategory("Code")>
    Public Class MJSlabOnGradeDialog
        Inherits ListSelectionDialog

        ''' <summary>
        ''' AllowEmpty False keeps the box from accepting an empty entry, so an insulation value is
        ''' always entered.
        ''' </summary>
        Private ReadOnly m_Insulation As New MeasureInputTextBox With {.AllowEmpty = False}
        ''' <summary>
        ''' Replaced on each showing, so edits from an earlier showing do not carry over.
        ''' </summary>
        Private m_Value As New InsulationHolder

        Public Sub New()
            Text = "Slab On Grade Insulation"
            FilterBox.Visible = False
            Dim p As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
            p.Controls.Add(New Label With {.Text = "Insulation:", .AutoSize = True})
            p.Controls.Add(m_Insulation)
            Controls.Add(p)
        End Sub

        ''' <summary>Configuration code chosen.</summary>
        Public ReadOnly Property SelectedConfigID As String
            Get
                Dim c = TryCast(SelectedItem, ManualJ.MJSlabConfig)
                Return If(c Is Nothing, Nothing, c.ID)
            End Get
        End Property

        ''' <summary>Insulation entered.</summary>
        Public ReadOnly Property SelectedInsulation As Measure(Of UnitRValue)
            Get
                Return m_Value.Insulation
            End Get
        End Property

        ''' <summary>Shows the configurations with <paramref name="configID"/> selected and the insulation for editing (read only where asked).</summary>
        Public Overloads Function ShowDialog(owner As IWin32Window, configID As String, insulation As Measure(Of UnitRValue), template As IMeasureInputTemplate, readOnlyInsulation As Boolean) As DialogResult
            ' The configuration whose ID equals configID is selected; when none matches, the list
            ' opens with nothing selected.
            Dim configs = ManualJ.MJSlabConfigCollection.Items
            SetItems(configs, Function(o) o.ToString, configs.FirstOrDefault(Function(c) c.ID = configID))
            ' A missing insulation becomes 0 R, so the box always has a value to show.
            m_Value = New InsulationHolder With {.Insulation = If(insulation, 0.0 * UnitRValue.R)}
            ' Binding is by name, so "Insulation" must match the holder's property.
            m_Insulation.BindValue(m_Value, "Insulation", template)
            ' A disabled box still shows the value, and SelectedInsulation then returns the value
            ' that was passed in.
            m_Insulation.Enabled = Not readOnlyInsulation
            Return MyBase.ShowDialog(owner)
        End Function

        ''' <summary>Holds the insulation the input box edits.</summary>
        Public Class InsulationHolder
            Public Property Insulation As Measure(Of UnitRValue)
        End Class
    End Class
End Namespace
