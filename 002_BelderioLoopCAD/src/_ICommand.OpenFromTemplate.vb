' Implements ICommand directly rather than through CommandBase, and exposes most members only
' through the interface. It has a fixed "Open from Template..." label, no large or small image,
' and CanExecute always returns True.
Imports Belderio.CAD.Application
Public Class OpenFromTemplateCommand
    Implements ICommand

    Private ReadOnly Property LargeImage As Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Shortcut As Global.DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get

        End Get
    End Property

    Private ReadOnly Property SmallImage As Image Implements ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ToolTipText As String Implements ICommand.ToolTipText
        Get
            ' The tooltip reuses Text, so the label and the tooltip always match.
            Return Me.Text
        End Get
    End Property

    Private ReadOnly Property Text As String Implements ICommand.Text
        Get
            Return "Open from Template..."
        End Get
    End Property

    Private Sub Execute() Implements ICommand.Execute
    End Sub

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        ' Unlike the drawing commands, this one is enabled regardless of the current view or
        ' whether a main form exists.
        Return True
    End Function

End Class
