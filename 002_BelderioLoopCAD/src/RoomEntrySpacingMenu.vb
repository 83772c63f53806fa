' Shows an editable drop-down for a circuit layout area's entry spacing, built the first time
' Control is read, listing the template's preset values plus the current value when it is not
' among them. Choosing a list entry, or pressing Enter on typed text, applies the value only if
' the template validates it, parsing it into a length for ApplySpacing. ApplySpacing makes the
' whole change in one transaction: it captures the circuits from DisconnectLeaders, writes the new
' EntrySpacing, then regenerates and redraws only when the area has a circuit entry.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.Plugin
Imports Belderio.Units
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class RoomEntrySpacingMenu
    Inherits MenuItemBase

    ''' <summary>
    ''' The settings and template are read once here; the template supplies the unit symbol for the
    ''' caption, the preset list, and the validation and parsing of entered text.
    ''' </summary>
    Public Sub New(area As ICircuitLayoutArea)
        Me.m_Area = area
        m_Settings = Me.m_Area.LayoutSettings
        Me.m_Template = LoopCADAddOnBase.MeasureInputTemplates.CircuitEntrySpacingTemplate
    End Sub

    Private WithEvents m_SpacingCombo As ComboBoxItem

    Private WithEvents m_Combo As ComboBoxEx
    Public Overrides ReadOnly Property Control As BaseItem
        Get
            ' The item is built only once, but m_Combo is re-pointed on every read so the
            ' WithEvents handlers stay attached to its inner ComboBoxEx.
            If m_SpacingCombo Is Nothing Then
                m_SpacingCombo = New ComboBoxItem()

                With m_SpacingCombo
                    .ComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
                    .Caption = "Entry Spacing(" & Me.m_Template.Unit.Symbol & "):"
                    .AlwaysShowCaption = True
                    .DropDownStyle = ComboBoxStyle.DropDown
                    .ComboBoxEx.AutoCompleteMode = AutoCompleteMode.None
                    .Text = Me.m_Template.ValueText(Me.m_Settings.EntrySpacing)

                    ' If the current text "8" equals a preset "8", nothing extra is added; if it
                    ' is "7.5" and no preset matches, it is appended after the presets so the
                    ' current value still appears in the list.
                    Dim match As Boolean = False
                    For Each val As MeasureInputValueItem In Me.m_Template.ValueList
                        If val.Value = m_SpacingCombo.Text Then match = True
                        .Items.Add(val.Value)
                    Next
                    If match = False Then .Items.Add(.Text)
                    ' Sizing the drop-down to the item count shows the whole list without
                    ' scrolling, for example 6 presets plus one custom value gives 7 rows.
                    .ComboBoxEx.MaxDropDownItems = .Items.Count
                End With
            End If

            m_Combo = m_SpacingCombo.ComboBoxEx

            Return m_SpacingCombo
        End Get
    End Property
    Dim m_Template As MeasureInputTemplate(Of UnitLength)
    Dim m_Settings As CircuitLayoutSettings
    Dim m_Area As ICircuitLayoutArea

    ''' <summary>
    ''' Leaders are disconnected before the spacing changes, so the captured circuits can be handed
    ''' to GenerateCircuits afterwards; circuits stays Nothing only when there is no entry, and then
    ''' regeneration is skipped.
    ''' </summary>
    Public Sub ApplySpacing(spacing As Measure(Of UnitLength))

        App.AW.BeginTransaction("Change Circuit Spacing")
        Me.m_Area.OpenForWrite()

        'Capture current circuits assigned to rooms
        Dim circuits As CircuitsCollection = Nothing
        If Me.m_Area.CircuitEntry IsNot Nothing Then
            circuits = Me.m_Area.CircuitEntry.DisconnectLeaders()
        End If

        'Make the change
        m_Settings.EntrySpacing = spacing
        ' Without a circuit entry, only the setting changes inside the transaction and the view is
        ' not refreshed.
        If Me.m_Area.CircuitEntry IsNot Nothing Then
            'And regenerate
            App.AW.HidePopup()
            CircuitLayoutFunctions.GenerateCircuits(circuits, Me.m_Area.CircuitEntry)
            App.AW.CurrentView.RefreshView()
        End If
        App.AW.CommitTransaction()

    End Sub
    Private Sub m_SpacingCombo_KeyDown(sender As Object, e As KeyEventArgs) Handles m_Combo.KeyDown
        'Add the custom value to the combobox list
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Enter Then
            ' Text the template rejects is ignored without a message, and the setting keeps its
            ' old value.
            If Me.m_Template.Validate(m_SpacingCombo.Text) Then

                Dim m As Measure(Of UnitLength) = Me.m_Template.Parse(m_SpacingCombo.Text)
                ApplySpacing(m)

            End If
        End If

    End Sub
    Private Sub m_SpacingCombo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles m_Combo.SelectionChangeCommitted
        ' A chosen preset goes through the same validation and parsing as typed text before it is
        ' applied.
        If Me.m_Template.Validate(Me.m_SpacingCombo.ComboBoxEx.SelectedItem) Then

            'Get the new value and set it here
            Dim m As Measure(Of UnitLength) = Me.m_Template.Parse(m_SpacingCombo.ComboBoxEx.SelectedItem)
            ApplySpacing(m)

        End If
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
        Try
            If disposing Then
                ' The inner combo is disposed only on an explicit dispose and only once, and any
                ' exception raised during cleanup is discarded.
                If m_Combo IsNot Nothing AndAlso m_Combo.IsDisposed = False Then
                    m_Combo.Dispose()
                    m_Combo = Nothing
                End If
            End If
        Catch
        End Try
    End Sub

End Class
