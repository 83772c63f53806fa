' Renumbers the circuits of the current floorplan's manifolds and refreshes the main view. The
' class implements ICommand directly instead of deriving from CommandBase, so it supplies every
' interface member itself. It returns Nothing for both images and for the shortcut.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Forms
Imports DevComponents.DotNetBar

Public Class ReNumberCircuitsCommand
    Implements ICommand

    Public Sub New()
    End Sub

    ''' <summary>
    ''' An open document with a current floorplan is the precondition Execute depends on, because
    ''' Execute reads both without a check of its own.
    ''' </summary>
    Public Function CanExecute() As Boolean Implements CAD.Application.ICommand.CanExecute
        If App.AW.CurrentDocument IsNot Nothing Then
            If App.AW.CurrentDocument.CurrentFloorplan IsNot Nothing Then Return True
        End If
        Return False
    End Function

    Public Sub Execute() Implements CAD.Application.ICommand.Execute
        App.AW.CurrentDocument.CurrentFloorplan.Manifolds.ReNumberCircuits()
        ' A refresh is needed for the new numbers to appear on screen.
        App.AW.MainForm.CurrentView.RefreshView()
    End Sub

    Public ReadOnly Property LargeImage As Image Implements CAD.Application.ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Shortcut As eShortcut Implements CAD.Application.ICommand.Shortcut
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property SmallImage As Image Implements CAD.Application.ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Text As String Implements CAD.Application.ICommand.Text
        Get
            Return "Renumber Circuits"
        End Get
    End Property

    Public ReadOnly Property ToolTipText As String Implements CAD.Application.ICommand.ToolTipText
        Get
            Return "Renumber all the circuits on this floorplan"
        End Get
    End Property

End Class
