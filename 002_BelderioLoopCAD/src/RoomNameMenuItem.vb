Imports DevComponents.DotNetBar
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application

''' <summary>
''' Text box at the top of an area's popup that shows the area's name; Enter renames the area (one
''' undo step). Empty text keeps the old name.
''' </summary>
Public Class RoomNameMenuItem
    Inherits MenuItemBase

    Private ReadOnly m_Entity As CADEntity
    Private WithEvents m_TextBox As TextBoxItem

    ''' <summary>The name box of entity (a room or a snow melt area).</summary>
    Public Sub New(ByVal entity As CADEntity)
        m_Entity = entity
    End Sub

    Public Overloads Overrides ReadOnly Property Control() As BaseItem
        Get
            If m_TextBox Is Nothing Then
                Dim tbi As New TextBoxItem
                tbi.Caption = "Name"
                tbi.AlwaysShowCaption = True
                tbi.TextBox.Text = m_Entity.Name
                m_TextBox = tbi
            End If
            Return m_TextBox
        End Get
    End Property

    ''' <summary>Gives the entity the name typed in, in one undo step; True when it was renamed.</summary>
    Public Function Rename(ByVal newName As String) As Boolean
        If newName Is Nothing Then Return False
        newName = newName.Trim()
        If newName.Length = 0 OrElse newName = m_Entity.Name Then Return False
        App.AW.BeginTransaction("Rename")
        m_Entity.OpenForWrite()
        m_Entity.Name = newName
        App.AW.CommitTransaction()
        Return True
    End Function

    Private Sub TextBoxItem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_TextBox.KeyDown
        If e.KeyCode <> Keys.Return Then Exit Sub
        App.AW.HidePopup()
        If Rename(m_TextBox.TextBox.Text) AndAlso App.AW.CurrentView IsNot Nothing Then App.AW.CurrentView.RefreshView()
    End Sub

End Class
