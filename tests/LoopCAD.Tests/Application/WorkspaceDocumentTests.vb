' Covers the workspace's document lifecycle: transactions through the document's undo, the events
' sent to listeners, backups written on save and opened again, and a drag that moves entities only
' on release. Handlers are attached before the Try and detached in Finally, because all tests in
' the Workspace collection share the same workspace instance. Each event handler appends a tag to
' one list, so the asserted list fixes the order of notifications.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Geometry

Namespace Application

    <Collection("Workspace")>
    Public Class WorkspaceDocumentTests

        <Fact>
        Public Sub Changes_go_through_the_documents_undo_and_the_workspace_tells_the_views()
            Dim aw = ApplicationWorkspaceClass.Instance()
            Dim addOn As New TestAddOn
            aw.LoadMainAddon(addOn)
            Dim events As New List(Of String)
            Dim onNew As EventHandler(Of DocumentEventArgs) = Sub(s, e) events.Add("new")
            Dim onClosed As EventHandler(Of DocumentEventArgs) = Sub(s, e) events.Add("closed")
            Dim onChange As EventHandler(Of TransactionEventArgs) = Sub(s, e) events.Add("tx:" & e.Name)
            Dim onUpdate As EventHandler = Sub(s, e) events.Add("design")
            AddHandler aw.NewDocumentCreated, onNew
            AddHandler aw.DocumentClosed, onClosed
            AddHandler aw.DocumentTransactionComplete, onChange
            AddHandler aw.AfterDesignUpdate, onUpdate
            Try
                Dim doc = aw.NewDocument()
                Assert.Same(doc, aw.CurrentDocument)
                Dim fp = doc.Floorplans.CreateFloorplan("Main")
                doc.CurrentFloorplan = fp

                aw.BeginTransaction("Add Wall")
                Dim wall = fp.AddWall(New PointG(0, 0), New PointG(120, 0))
                aw.CommitTransaction()
                ' The committed wall marks the document dirty.
                Assert.True(doc.IsDirty)

                ' Nothing changed: the transaction is cancelled and no change is announced.
                aw.BeginTransaction("Nothing")
                aw.CommitTransactionOnlyIfChanges()

                ' A cancelled change is rolled back.
                aw.BeginTransaction("Move Wall")
                ' The wall is opened for write before it is moved; cancelling then puts Y1 back at
                ' 0.
                wall.OpenForWrite()
                wall.Translate(0, 50)
                aw.CancelTransaction()
                Assert.Equal(0.0, fp.Walls(0).Vector.Y1)

                ' Undo removes the wall, so the committed "Add Wall" was the last undo step; the
                ' empty and the cancelled transactions left none behind.
                doc.Undo()
                Assert.Empty(fp.Walls)

                ' Updates gets one entry per design update: the commit's first, then one from each
                ' of these two calls. Only the last one, from UpdateDesignFull, is True.
                aw.UpdateDocumentDesign()
                aw.UpdateDesignFull()
                ' The committed change brought the design up to date first.
                Assert.Equal({False, False, True}, addOn.Updates)

                aw.CloseDocument()
                Assert.Null(aw.CurrentDocument)
                ' The design update is announced before the transaction, and the empty and
                ' cancelled transactions announce nothing.
                Assert.Equal({"new", "design", "tx:Add Wall", "design", "design", "closed"}, events)
                ' With no document there is nothing to update.
                aw.UpdateDocumentDesign()
                Assert.Equal(3, addOn.Updates.Count)
            Finally
                RemoveHandler aw.NewDocumentCreated, onNew
                RemoveHandler aw.DocumentClosed, onClosed
                RemoveHandler aw.DocumentTransactionComplete, onChange
                RemoveHandler aw.AfterDesignUpdate, onUpdate
            End Try
        End Sub

        <Fact>
        Public Sub A_save_keeps_the_file_it_replaces_and_a_backup_opens_as_a_new_project()
            Dim aw = ApplicationWorkspaceClass.Instance()
            aw.LoadMainAddon(New TestAddOn)
            IO.Directory.CreateDirectory(TestAddOn.Folder)
            ' The GUID in the name means the search at 405 matches only this test's backups.
            Dim file = IO.Path.Combine(TestAddOn.Folder, "Backed " & Guid.NewGuid.ToString("N") & ".htg")
            Dim doc = aw.NewDocument()
            doc.Floorplans.CreateFloorplan("First")
            aw.SaveDocument(file)
            ' The count is taken before the second save because the folder may not exist yet or
            ' may already hold other backups.
            Dim before = If(IO.Directory.Exists(aw.BackupFolder), IO.Directory.GetFiles(aw.BackupFolder).Length, 0)
            doc.Floorplans.CreateFloorplan("Second")
            ' Saving over an existing file adds exactly one backup, named after the file.
            aw.SaveDocument()
            Dim backups = IO.Directory.GetFiles(aw.BackupFolder, IO.Path.GetFileNameWithoutExtension(file) & "*")
            Assert.Single(backups)
            Assert.Equal(before + 1, IO.Directory.GetFiles(aw.BackupFolder).Length)

            ' The recovered project is a new, unnamed document holding only "First", the content
            ' the second save replaced.
            Assert.True(aw.RecoverBackup(backups(0)))
            Assert.NotSame(doc, aw.CurrentDocument)
            Assert.Equal("", aw.CurrentDocument.Filename)
            Assert.Equal({"First"}, aw.CurrentDocument.Floorplans.Select(Function(f) f.Name))
            aw.CloseDocument()
        End Sub

        <Fact>
        Public Sub Dragging_entities_moves_them_only_when_the_button_is_released()
            Dim doc As New CADDocument
            Dim fp = doc.Floorplans.CreateFloorplan("Main")
            Dim wall = fp.AddWall(New PointG(0, 0), New PointG(100, 0))
            Dim editor As New CompositeEntityEditor(New EntityCollection From {wall})
            ' The drag starts at (10,10). Releasing at (40,30) moves the wall by (30,20), so X1
            ' becomes 30 and Y1 becomes 20.
            Dim drag As New DragEntityBase(editor, New PointG(10, 10))
            Dim done As Boolean
            AddHandler drag.Done, Sub(s, e) done = True
            drag.Start()
            ' Set to 1 unit per pixel before any mouse event is handled.
            App.AW.WorldUnitsPerPixel = 1
            ' A move with the button held leaves X1 at 0; the wall changes only on MouseUp.
            drag.MouseMove(MouseButtons.Left, 0, 0, 40, 10)
            Assert.Equal(0.0, wall.Vector.X1)
            drag.MouseUp(MouseButtons.Left, 0, 0, 40, 30)
            Assert.True(done)
            Assert.Equal(30.0, wall.Vector.X1, 6)
            Assert.Equal(20.0, wall.Vector.Y1, 6)
        End Sub

    End Class

End Namespace
