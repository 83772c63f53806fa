Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports LoopCAD.Tests.PropertiesBar.PropertiesBarTests

Namespace RoomUndoAndStatusBar

    ''' <summary>Undo of a selected room's drawing and the status bar's text.</summary>
    <Collection("Workspace")>
    Public Class RoomUndoAndStatusBarTests

        ''' <summary>The second room clicked, then Edit > Undo of its drawing: nothing stays selected, nor in the Properties bar.</summary>
        <Fact>
        Public Sub Undo_of_a_selected_rooms_drawing_leaves_nothing_selected()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Click(floorplanStep, 320, 60)
                    Assert.IsType(Of Room)(Assert.Single(App.AW.SelectedEntities))
                    Assert.True(form.Undo())
                    System.Windows.Forms.Application.DoEvents()
                    Assert.Empty(App.AW.SelectedEntities)
                    Assert.Empty(floorplanStep.PropertiesDockContainer.Controls)
                End Sub)
        End Sub

        ''' <summary>The status bar is empty with no editor, shows a clicked circuit segment's editor's text, and is empty again after a click on nothing.</summary>
        <Fact>
        Public Sub The_status_bar_shows_the_current_editors_text()
            WithTwoRooms(
                Sub(form, floorplanStep, doc)
                    Assert.Equal("", form.StatusText)
                    Dim circuitStep = ClickGeneratedCircuit(form, doc)
                    Assert.NotEqual("", form.StatusText)
                    Assert.Equal(App.AW.CurrentDrawingViewport.CurrentEditor.StatusBarText, form.StatusText)
                    Click(circuitStep, 600, 600)
                    Assert.Equal("", form.StatusText)
                End Sub)
        End Sub

    End Class

End Namespace
