' Builds a test project, enabled only in prototype mode. If no document is open, it creates one
' with a basement and a main floor. On every floorplan it then draws a 120 by 120 square room,
' adds a circuit entry on the bottom edge, places a manifold at that entry and creates circuits.
' Undo tracking is switched off for the whole build. Each stage is followed by fp.Update and
' UpdateDocumentDesign before the next stage runs.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.CAD.Application
Imports Belderio.CAD
Imports Belderio.Radiant

Public Class TestRoomAdditionCommand
    Implements Belderio.CAD.Application.ICommand


    Public Function CanExecute() As Boolean Implements Belderio.CAD.Application.ICommand.CanExecute
        If App.AW.PrototypeMode Then
            ' Returning Nothing from a Boolean function yields False. The command is disabled
            ' outside prototype mode and for non-project documents, and enabled when no document
            ' is open.
            If Not App.AW.CurrentDocument Is Nothing AndAlso Not App.AW.CurrentDocument.DocumentType = DocumentType.Project Then Return Nothing
            Return True
        Else
            Return Nothing
        End If

    End Function

    Public ReadOnly Property LargeImage As System.Drawing.Image Implements Belderio.CAD.Application.ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    Public Sub Execute() Implements Belderio.CAD.Application.ICommand.Execute
        If App.AW.CurrentDocument Is Nothing Then
            App.AW.CurrentDocument = App.AW.MainAddOn.CreateDefaultDocument()
            App.AW.CurrentDocument.Floorplans.CreateFloorplan("Basement", FloorplanStructureType.Basement)
            App.AW.CurrentDocument.Floorplans.CreateFloorplan("Main Floor", FloorplanStructureType.OnGradeSlab)

            ' After the floorplans are created, the first one (Basement) is made current before
            ' the default step is shown.
            App.AW.CurrentDocument.CurrentFloorplan = App.AW.CurrentDocument.Floorplans(0)
            App.AW.MainForm.ShowDefaultStep()
        End If
        App.AW.CurrentDocument.UndoManager.DisableUndoTracking = True


        ' Each run adds another water temperature supply, so running the command twice leaves two
        ' supplies.
        App.AW.CurrentDocument.RadiantHeatingSystem.WaterTempSupplies.Add(New WaterTemperatureSupply())
        For Each fp As FloorplanDrawing In App.AW.CurrentDocument.Floorplans


            ' Each floorplan is made current in turn while it is populated.
            App.AW.CurrentDocument.CurrentFloorplan = fp


            ' The corners run (0,0), (0,120), (120,120), (120,0). Each edge vector becomes either
            ' a wall or a snow-melt edge.
            Dim poly As New Polygon()
            poly.Points.AddNew(0, 0, "")
            poly.Points.AddNew(0, 120, "")
            poly.Points.AddNew(120, 120, "")
            poly.Points.AddNew(120, 0, "")
            For Each v As Vector In poly.EdgeVectors
                ' A snow-melt panel gets snow-melt edges instead of walls.
                If fp.Settings.StructureType = FloorplanStructureType.Snowmelt Then
                    Dim [edge] As New EdgeBase(v)
                    fp.AddSnowMeltEdge([edge])
                Else
                    fp.AddWall(New Wall(v))
                End If
            Next
            fp.Update()
            App.AW.UpdateDocumentDesign()

            Dim circuitEntry As New CircuitEntry()
            ' This is a 4-unit segment from (24,0) to (24,4), crossing the room's bottom edge at x
            ' = 24.
            circuitEntry.Vector = New Vector(24, 0, 24, 4)

            Dim ed As New RoomEntryEditor(circuitEntry)
            ed.Apply()
            fp.Update()
            App.AW.UpdateDocumentDesign()

            Dim mf As New Manifold()
            ' The manifold sits at (24,0), the same point where the entry vector starts.
            mf.Point = New PointG(24, 0)
            fp.Entities.Add(mf)

            ' The entry is connected to the manifold before CreateCircuits is called on it.
            circuitEntry.ConnectToManifold(mf)

            mf.CreateCircuits()



            fp.Update()
            App.AW.UpdateDocumentDesign()
        Next

        ' Undo tracking is re-enabled only after every floorplan has been built.
        App.AW.CurrentDocument.UndoManager.DisableUndoTracking = False
    End Sub


    Public ReadOnly Property SmallImage As System.Drawing.Image Implements Belderio.CAD.Application.ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Text As String Implements Belderio.CAD.Application.ICommand.Text
        Get
            ' Text is the label for the command; the tooltip and both images are empty.
            Return "Create Default Project"
        End Get
    End Property

    Public ReadOnly Property ToolTipText As String Implements Belderio.CAD.Application.ICommand.ToolTipText
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut Implements Belderio.CAD.Application.ICommand.Shortcut
        Get
            Return DevComponents.DotNetBar.eShortcut.None
        End Get
    End Property
End Class
