' Provides a menu color picker that recolors the currently selected circuits. The Control getter
' builds one ColorPickerDropDown on first request and keeps it in m_ColorMenu, so the WithEvents
' handlers stay bound to that single instance. When the popup opens for the first time, a custom
' row of colors is added. Choosing a color then opens one undo transaction, writes the color to
' each selected circuit, regenerates the circuit and refreshes the view.
Imports DevComponents.DotNetBar
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application

Public Class CircuitColorMenu
    Inherits MenuItemBase

#Region "Properties"

    Private WithEvents m_ColorMenu As ColorPickerDropDown

    Public Overloads Overrides ReadOnly Property Control() As BaseItem
        Get
            ' Later calls return the same instance, so the PopupOpen and SelectedColorChanged
            ' handlers keep firing on it.
            If m_ColorMenu Is Nothing Then
                m_ColorMenu = New ColorPickerDropDown()
                m_ColorMenu.DisplayThemeColors = False
                With m_ColorMenu
                    .Text = "Change Color"
                End With
            End If
            Return m_ColorMenu
        End Get
    End Property

    Private Sub ColorMenu_PopupOpen(ByVal sender As Object, ByVal e As PopupOpenEventArgs) Handles m_ColorMenu.PopupOpen
        ' Inserting the clone raises the sub-item count, so this block runs only while fewer than
        ' four sub-items exist. The copy goes in at index 2, so the row at index 1 can be
        ' overwritten with the ten colors below while the copy keeps the original ones.
        If m_ColorMenu.SubItems.Count < 4 Then
            m_ColorMenu.SubItems.Insert(2, m_ColorMenu.SubItems(1).Clone)
            With CType(m_ColorMenu.SubItems(1).SubItems(0), ColorItem)
                .Color = System.Drawing.Color.Red
            End With
            With CType(m_ColorMenu.SubItems(1).SubItems(1), ColorItem)
                .Color = System.Drawing.Color.Green
            End With
            With CType(m_ColorMenu.SubItems(1).SubItems(2), ColorItem)
                .Color = System.Drawing.Color.Blue
            End With
            With CType(m_ColorMenu.SubItems(1).SubItems(3), ColorItem)
                .Color = System.Drawing.Color.Yellow
            End With
            With CType(m_ColorMenu.SubItems(1).SubItems(4), ColorItem)
                .Color = System.Drawing.Color.Purple
            End With
            With CType(m_ColorMenu.SubItems(1).SubItems(5), ColorItem)
                .Color = System.Drawing.Color.DarkOrange
            End With
            With CType(m_ColorMenu.SubItems(1).SubItems(6), ColorItem)
                .Color = System.Drawing.Color.DarkGreen
            End With
            With CType(m_ColorMenu.SubItems(1).SubItems(7), ColorItem)
                .Color = System.Drawing.Color.DarkRed
            End With
            With CType(m_ColorMenu.SubItems(1).SubItems(8), ColorItem)
                .Color = System.Drawing.Color.Magenta
            End With
            With CType(m_ColorMenu.SubItems(1).SubItems(9), ColorItem)
                .Color = System.Drawing.Color.DarkSlateBlue
            End With
        End If
    End Sub

    Private Sub ColorMenu_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ColorMenu.SelectedColorChanged
        ' One transaction wraps every circuit, so the recolor undoes as a single step.
        ' OpenForWrite comes before each write, and Regen rebuilds the circuit with the new color.
        App.AW.BeginTransaction("Change Circuit Color")
        For Each ckt As DrawingEntities.Circuit In EditorFunctions.QuerySelectedCircuits
            ckt.OpenForWrite()
            ckt.Color = m_ColorMenu.SelectedColor
            ckt.Regen()
        Next
        App.AW.CommitTransaction()
        App.AW.CurrentView.RefreshView()
    End Sub

#End Region

End Class
