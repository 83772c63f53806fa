' Base for commands that act on one circuit entry or, when built without one, on the rooms
' selected in the editor. A derived command reads its targets through GetSelectedAreas and
' supplies Execute plus its display text and images. It is enabled whenever a document is open
' unless it overrides CanExecute.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document
Imports Belderio.CAD
Public MustInherit Class CircuitEntryCommandBase
    Implements ICommand
    ''' <summary>
    ''' Set only by the second constructor; while it is Nothing, GetSelectedAreas falls back to the
    ''' editor's room selection.
    ''' </summary>
    Protected m_CircuitEntry As CircuitEntry
    Sub New()
    End Sub
    Sub New(ByVal circuitEntry As CircuitEntry)
        m_CircuitEntry = circuitEntry
    End Sub
    ''' <summary>
    ''' With an entry, this holds only its room, or is empty if the entry has none. Without an
    ''' entry, it holds the selected rooms in EditorFunctions.OrderRoomAreas order.
    ''' </summary>
    Protected Overridable Function GetSelectedAreas() As EntityCollection
        Dim RoomAreas As New EntityCollection
        If m_CircuitEntry IsNot Nothing Then
            If m_CircuitEntry.Room IsNot Nothing Then
                RoomAreas.Add(m_CircuitEntry.Room)
            End If
        Else
            RoomAreas.AddRange(EditorFunctions.OrderRoomAreas)
        End If
        Return RoomAreas
    End Function
    Public MustOverride Sub Execute() Implements ICommand.Execute
    ''' <summary>
    ''' Enabled whenever the application window has a current document, whatever is selected.
    ''' </summary>
    Public Overridable Function CanExecute() As Boolean Implements ICommand.CanExecute
        If App.AW.CurrentDocument IsNot Nothing Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Private, but still reached through the ICommand interface; Nothing here is the enum's
    ''' default value.
    ''' </summary>
    Private ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get
            Return Nothing
        End Get
    End Property
    Public MustOverride ReadOnly Property LargeImage As System.Drawing.Image Implements ICommand.LargeImage
    Public MustOverride ReadOnly Property SmallImage As System.Drawing.Image Implements ICommand.SmallImage
    Public MustOverride ReadOnly Property Text As String Implements ICommand.Text
    Public MustOverride ReadOnly Property ToolTipText As String Implements ICommand.ToolTipText
End Class
