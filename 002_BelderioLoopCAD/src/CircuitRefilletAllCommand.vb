' Refillets every circuit on the current floorplan to the document's draw spacing, inside one
' undoable transaction. Each circuit is opened for write, cleared of repeated and collinear
' points, refilleted and regenerated, and then the view refreshes.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD

Public Class CircuitRefilletAllCommand
    Implements ICommand

    ''' <summary>
    ''' Needs only an open document; no selection is required.
    ''' </summary>
    Public Function CanExecute() As Boolean Implements ICommand.CanExecute

        'Ensure that there is a "DocumentWindow" active.  In this way we can avoid the situation where the
        'user essentially edits a document that is open in an editor window, bypassing the Undo Redo management
        If App.AW.CurrentDocument IsNot Nothing Then
            Return True
        End If
        Return False
    End Function

    Public Sub Execute() Implements ICommand.Execute
        If Not CanExecute() Then Exit Sub

        Dim CC As New CircuitsCollection
        App.AW.BeginTransaction("Refillet Circuit")
        Try
            For Each C As DrawingEntities.Circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits
                C.OpenForWrite()

                ' Cleanup failures are ignored, so the circuit is still refilleted using the
                ' points it has.
                Try
                    C.Polyline.RemoveSequentialDuplicatePoints()
                    C.Polyline.RemoveCollinearPoints()
                Catch
                End Try

                ' The spacing is passed as stored in the design defaults, with no conversion to
                ' world units.
                C.Refillet(App.AW.CurrentDocument.RadiantDesignDefaults.DrawCircuitSpacing)
                C.Regen()
            Next

            App.AW.CurrentView.RefreshView()
        Catch ex As Exception
            ' An error stops the loop. Circuits already processed keep their changes, because the
            ' transaction below is committed either way.
            MsgBox("Refillet stopped before all circuits were processed: " & ex.Message, MsgBoxStyle.Exclamation, "Refillet All Circuits")
        End Try

        App.AW.CommitTransaction()
    End Sub

    Private ReadOnly Property LargeImage As Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property SmallImage As Image Implements ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Text As String Implements ICommand.Text
        Get
            Return "Refillet All Circuits"
        End Get
    End Property

    Private ReadOnly Property ToolTipText As String Implements ICommand.ToolTipText
        Get
            Return "Refillet circuit bends to the current drawing spacing"
        End Get
    End Property

    Private ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get
            Return Nothing
        End Get
    End Property
End Class
