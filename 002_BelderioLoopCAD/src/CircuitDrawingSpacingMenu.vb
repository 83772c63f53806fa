' Offers an editable combo box for the circuit drawing spacing stored in the current document's
' radiant design defaults. The constructor fetches the spacing input template, which supplies the
' unit symbol, the preset values and the validate and parse rules. Control builds the combo from
' that template and shows the document's current value. Both typed text confirmed with Enter and
' picks from the list pass through the template's Validate and Parse before ApplySpacing writes
' the document value.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.Units

Public Class CircuitDrawingSpacingMenu
    Inherits MenuItemBase

#Region "Properties"

    Private WithEvents m_SpacingCombo As ComboBoxItem
    Private WithEvents m_Combo As ComboBoxEx
    Private _spacinGMeasureInputTemplate As MeasureInputTemplate(Of UnitLength)

    Public Sub New()
        _spacinGMeasureInputTemplate = LoopCADAddOnBase.MeasureInputTemplates.GenericCircuitSpacingTemplate
    End Sub

    Public Overloads Overrides ReadOnly Property Control() As BaseItem
        Get
            If m_SpacingCombo Is Nothing Then
                m_SpacingCombo = New ComboBoxItem()
                With m_SpacingCombo
                    .ComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
                    ' The caption carries the template's unit symbol, so typed numbers are read in
                    ' that unit.
                    .Caption = "Active Spacing(" & _spacinGMeasureInputTemplate.Unit.Symbol & "):"
                    .AlwaysShowCaption = True
                    For Each spacingItem As Units.MeasureInputValueItem In _spacinGMeasureInputTemplate.ValueList
                        .Items.Add(spacingItem.Value)
                    Next
                End With
                ' Shows the document's current spacing formatted by the template, rather than the
                ' first preset.
                m_SpacingCombo.ComboBoxEx.Text = Me._spacinGMeasureInputTemplate.ValueText(App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing)
            End If
            ' This runs on every call, so the KeyDown and SelectionChangeCommitted handlers are
            ' bound to the combo's inner ComboBoxEx.
            m_Combo = m_SpacingCombo.ComboBoxEx
            Return m_SpacingCombo
        End Get
    End Property

    Public Sub ApplySpacing(ByVal spacing As Measure(Of UnitLength))
        App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing = spacing
    End Sub

    Private Sub Combo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_Combo.KeyDown
        If (e.KeyCode = Keys.Return) Then
            ' Text that fails validation is ignored without a message, and the document spacing
            ' stays as it was.
            If Me._spacinGMeasureInputTemplate.Validate(m_SpacingCombo.ComboBoxEx.Text) Then
                Dim spacing As Measure(Of UnitLength) = Me._spacinGMeasureInputTemplate.Parse(m_SpacingCombo.ComboBoxEx.Text)
                Me.ApplySpacing(spacing)
            End If
        End If
    End Sub

    Private Sub Combo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Combo.SelectionChangeCommitted
        ' A list pick is validated too, because the selected preset goes through the same parse
        ' path as typed text.
        If Me._spacinGMeasureInputTemplate.Validate(CStr(m_SpacingCombo.ComboBoxEx.SelectedItem)) Then
            Dim spacing As Measure(Of UnitLength) = Me._spacinGMeasureInputTemplate.Parse(CStr(m_SpacingCombo.ComboBoxEx.SelectedItem))
            Me.ApplySpacing(spacing)
        End If
    End Sub
    ''' <summary>
    ''' The inner combo is disposed only when disposing is true and it is not already disposed.
    ''' Exceptions from that cleanup are swallowed.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        Try
            If (disposing) Then
                If Me.m_Combo IsNot Nothing AndAlso Not Me.m_Combo.IsDisposed Then
                    m_Combo.Dispose()
                    m_Combo = Nothing
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
