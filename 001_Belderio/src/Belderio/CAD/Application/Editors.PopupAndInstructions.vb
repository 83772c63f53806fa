Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Application

    Partial Public MustInherit Class EntityEditor

        ''' <summary>Where the popup menu was opened: pixels of the drawing control.</summary>
        Protected m_PopupMenuPoint As Point

        ''' <summary>The popup with the properties item last (the same as PopupItems).</summary>
        Public Function GetPopUpItems() As MenuItemCollection
            Return PopupItems()
        End Function

        ''' <summary>
        ''' Shows the properties dialog of the entities: the entity's own properties control when there
        ''' is one entity that has one, else their common properties.
        ''' </summary>
        Public Shared Sub ShowPropertiesDialog(ByVal entities As EntityCollection)
            If entities Is Nothing OrElse entities.Count = 0 Then Exit Sub
            App.AW.HidePopup()
            Using dialog As New EntityPropertiesDialog
                Dim control = If(entities.Count = 1, App.AW.GetEntityPropertiesControl(entities(0)), Nothing)
                If control IsNot Nothing Then
                    dialog.ShowDialog(control, entities(0))
                Else
                    dialog.ShowDialog(entities)
                End If
            End Using
        End Sub

        ''' <summary>Tells the user text in the drawing's instruction line.</summary>
        Protected Sub RaiseInstructionEvent(ByVal text As String)
            Dim view = If(App.AW IsNot Nothing, App.AW.CurrentDrawingViewport, Nothing)
            If view IsNot Nothing Then view.ShowInstruction(text)
        End Sub

        ''' <summary>Keeps the pointer's place on the drawing control as the popup's point.</summary>
        Private Sub RecordPopupMenuPoint()
            Dim view = If(App.AW IsNot Nothing, App.AW.CurrentDrawingViewport, Nothing)
            If view Is Nothing Then Exit Sub
            m_PopupMenuPoint = view.CADTool.PointToClient(Cursor.Position)
        End Sub

    End Class

    Partial Public Class DrawingForm

        ''' <summary>Shows text in the instruction line over the drawing (hidden when empty).</summary>
        Public Sub ShowInstruction(ByVal text As String)
            Controller_InstructionChanged(Me, text)
        End Sub

        ''' <summary>The drawing point under the pixel p of the drawing control.</summary>
        Public Function ScreenToWorld(ByVal p As Point) As PointG
            Return ScreenToWorld(p.X, p.Y)
        End Function

    End Class

End Namespace
