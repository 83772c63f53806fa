Imports Belderio.Quotation

Namespace Belderio.CAD.Application

    ''' <summary>
    ''' Edits the equipment listed on the equipment selection report of the current project: a row
    ''' per piece (name and type), added, changed or removed. OK writes the rows into the
    ''' quotation's equipment list (keeping each piece's data and picture) and marks it changed.
    ''' </summary>
    Public Class EquipmentSelectionReportFieldDialog
        Inherits System.Windows.Forms.Form

        Private ReadOnly m_Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = True, .AllowUserToDeleteRows = True}
        Private ReadOnly m_OK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Private ReadOnly m_Cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Me.Text = "Equipment Selection"
            Me.ClientSize = New Size(460, 320)
            Me.StartPosition = FormStartPosition.CenterParent
            m_Grid.Columns.Add("EquipName", "Name")
            m_Grid.Columns.Add("EquipType", "Type")
            m_Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
            buttons.Controls.AddRange(New Control() {m_Cancel, m_OK})
            Me.Controls.Add(m_Grid)
            Me.Controls.Add(buttons)
            Me.AcceptButton = m_OK
            Me.CancelButton = m_Cancel
            LoadRows()
        End Sub

        ''' <summary>The rows being edited: Name and Type of each piece, the same piece kept in the row's tag.</summary>
        Public ReadOnly Property Grid As DataGridView
            Get
                Return m_Grid
            End Get
        End Property

        Private Function Equipment() As EquipmentSelectionDataCollection
            If App.AW.CurrentDocument Is Nothing Then Return Nothing
            Return App.AW.CurrentDocument.Quotation.EquipmentList
        End Function

        Private Sub LoadRows()
            m_Grid.Rows.Clear()
            Dim list = Equipment()
            If list Is Nothing Then Exit Sub
            For Each piece In list
                Dim index = m_Grid.Rows.Add(piece.Name, piece.EquipType)
                m_Grid.Rows(index).Tag = piece
            Next
        End Sub

        ''' <summary>
        ''' Writes the rows into the equipment list, in order: a row with a piece keeps it (renamed),
        ''' a new row adds a piece, a row without a name is left out.
        ''' </summary>
        Public Sub ApplyRows()
            Dim list = Equipment()
            If list Is Nothing Then Exit Sub
            Dim pieces As New List(Of EquipmentSelectionData)
            For Each row As DataGridViewRow In m_Grid.Rows
                If row.IsNewRow Then Continue For
                Dim name = CStr(If(row.Cells(0).Value, "")).Trim()
                If name = "" Then Continue For
                Dim piece = If(TryCast(row.Tag, EquipmentSelectionData), New EquipmentSelectionData)
                piece.Name = name
                piece.EquipType = CStr(If(row.Cells(1).Value, "")).Trim()
                pieces.Add(piece)
            Next
            list.Clear()
            For Each piece In pieces
                list.Add(piece)
            Next
            App.AW.CurrentDocument.Quotation.IsDirty = True
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If Me.DialogResult = DialogResult.OK Then ApplyRows()
        End Sub
    End Class

End Namespace
