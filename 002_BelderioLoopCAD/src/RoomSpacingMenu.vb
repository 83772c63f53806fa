Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.Plugin
Imports Belderio.Units
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Represents the room spacing menu, shows the current spacing, allows another value to be entered, and lets you regenerate
''' realtime.
''' </summary>
Public Class RoomSpacingMenu
    Inherits MenuItemBase

    ''' <summary>
    ''' Constructor, creates the spacing menu for the passed in area
    ''' </summary>
    Public Sub New(area As ICircuitLayoutArea)
        Me.m_Area = area
        Me.m_Settings = Me.m_Area.LayoutSettings
        ' The format change below is made on the result of Clone, not on the shared
        ' GenericCircuitSpacingTemplate.
        Me.m_Template = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate.Clone()

        ' Metric designs show at most one decimal: 152.43 displays as "152.4" and 150 as "150".
        ' Areas not in a document keep the template's format.
        If Me.m_Area IsNot Nothing AndAlso Me.m_Area.IsInDocument AndAlso Me.m_Area.Document.DesignUnits.UnitSystem = UnitSystem.Metric Then
            Me.m_Template.MeasureTemplate.FormatString = "0.#"
        End If

    End Sub

    Private WithEvents m_SpacingCombo As ComboBoxItem
    Dim m_Template As MeasureInputTemplate(Of UnitLength)

    ''' <summary>
    ''' The underlying combo box to perform delegate bindings to
    ''' </summary>
    Private WithEvents m_Combo As ComboBoxEx
    Public Overrides ReadOnly Property Control As BaseItem
        Get
            If m_SpacingCombo Is Nothing Then
                m_SpacingCombo = New ComboBoxItem()

                With m_SpacingCombo
                    .ComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
                    .Caption = "Circuit Spacing(" & Me.m_Template.Unit.Symbol & "):"
                    .AlwaysShowCaption = True
                    Dim match As Boolean = False
                    Dim currentText As String = Me.m_Template.ValueText(Me.m_Settings.Spacing)
                    For Each val As MeasureInputValueItem In Me.m_Template.ValueList
                        If val.Value = currentText Then match = True
                        .Items.Add(val.Value)
                    Next
                    If match = False AndAlso Not currentText = String.Empty Then .Items.Add(currentText)

                    .ComboBoxEx.Text = Me.m_Template.ValueText(Me.m_Settings.Spacing)
                    ' Sized to the item count so every value shows without scrolling.
                    .ComboBoxEx.MaxDropDownItems = .Items.Count
                End With
            End If

            ' Reassigning the WithEvents field rebinds the key and selection handlers to the inner
            ' ComboBoxEx on every access.
            m_Combo = m_SpacingCombo.ComboBoxEx

            Return m_SpacingCombo
        End Get
    End Property

    Dim m_Settings As CircuitLayoutSettings

    ''' <summary>
    ''' Called to apply a spacing and regenerate
    ''' </summary>
    Public Sub ApplySpacing(spacing As Measure(Of UnitLength))

        'Capture current circuits assigned to rooms
        App.AW.BeginTransaction("Change Circuit Spacing")
        Me.m_Area.OpenForWrite()

        Dim circuits As CircuitsCollection
        If Me.m_Area.CircuitEntry IsNot Nothing Then
            circuits = Me.m_Area.CircuitEntry.DisconnectLeaders()
        Else
            circuits = Nothing
        End If

        'Make the change
        m_Settings.Spacing = spacing

        'Reset the room or snow melt area use in a quick design radiant situation
        If Me.m_Area.Document.RadiantQuickDesign Then
            Dim qInfo As IQuickDrawingDesignPanelInfo = DirectCast(Me.m_Area, IQuickDrawingDesignPanelInfo)
            qInfo.ResetSpacing(spacing)
        End If

        'And regenerate
        If Me.m_Area.CircuitEntry IsNot Nothing Then
            ' With no circuit entry, the new spacing is stored but no circuits are generated.
            App.AW.HidePopup()
            CircuitLayoutFunctions.GenerateCircuits(circuits, Me.m_Area.CircuitEntry)
            App.AW.CurrentView.RefreshView()
        End If
        App.AW.CommitTransaction()

    End Sub

    Dim m_Area As ICircuitLayoutArea

    Private Sub m_SpacingCombo_KeyDown(sender As Object, e As KeyEventArgs) Handles m_Combo.KeyDown
        'Add the custom value to the combobox list
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Enter Then
            ' Only text that passes template validation is applied. Anything else is ignored with
            ' no message.
            If Me.m_Template.Validate(m_SpacingCombo.Text) Then

                Dim m As Measure(Of UnitLength) = Me.m_Template.Parse(m_SpacingCombo.Text)
                ApplySpacing(m)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles the SelectionChangeCommitted event of the m_SpacingCombo control.
    ''' </summary>
    Private Sub m_SpacingCombo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles m_Combo.SelectionChangeCommitted
        ' SelectedItem is read instead of Text because Text may not yet hold the new choice when
        ' SelectionChangeCommitted fires.
        If Me.m_Template.Validate(Me.m_SpacingCombo.ComboBoxEx.SelectedItem) Then

            'Get the new value and set it here
            Dim m As Measure(Of UnitLength) = Me.m_Template.Parse(m_SpacingCombo.ComboBoxEx.SelectedItem)
            ApplySpacing(m)

        End If
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        MyBase.Dispose(disposing)
        ' Errors while disposing the inner combo are swallowed so teardown still completes.
        Try
            If disposing Then
                If m_Combo IsNot Nothing AndAlso m_Combo.IsDisposed = False Then
                    m_Combo.Dispose()
                    m_Combo = Nothing
                End If
            End If
        Catch
        End Try
    End Sub

End Class
