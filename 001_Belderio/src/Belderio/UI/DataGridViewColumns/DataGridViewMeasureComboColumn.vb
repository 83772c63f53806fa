' Offers a measure column whose cells edit in the shared combo editing control, filled from the
' column template's value list. Formatting and parsing stay with the base measure cell, so a
' chosen or typed entry is read back, and checked, through the template.
Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.UI.DataGridViewColumns

    ''' <summary>
    ''' A measure cell edited with a combo box offering the values of the column's template.
    ''' </summary>
    Public Class DataGridViewMeasureComboCell
        Inherits MeasureDataViewCell

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(DataGridViewComboEditingControl)
            End Get
        End Property

        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim combo = TryCast(DataGridView.EditingControl, DataGridViewComboEditingControl)
            If combo Is Nothing Then Return
            Dim texts As New List(Of String)
            Dim template As Object = Me.Template
            If template IsNot Nothing Then
                For Each item In CType(template.ValueList, IEnumerable)
                    ' Each entry matches the cell's "value symbol" form: 25 with units "mm" gives
                    ' "25 mm"; with no units text, TrimEnd leaves "25".
                    texts.Add((item.ToString & " " & Me.Template.UnitsText).TrimEnd)
                Next
            End If
            ' DropDown style lets a value outside the list be typed.
            combo.SetItems(texts, ComboBoxStyle.DropDown, If(initialFormattedValue, String.Empty).ToString)
        End Sub

    End Class

    ''' <summary>
    ''' A column of measures chosen from the template's value list or typed.
    ''' </summary>
    <DesignerCategory("Code")>
    Public Class DataGridViewMeasureComboColumn
        Inherits MeasureDataViewColumn

        Public Sub New()
            MyBase.New()
            ' Replaces the plain measure cell the base constructor installs, so new rows get combo
            ' cells.
            CellTemplate = New DataGridViewMeasureComboCell
        End Sub

        Public Sub New(template As IMeasureInputTemplate)
            Me.New()
            InputTemplate = template
        End Sub

    End Class

End Namespace
