' Places a new air handler by dragging it into the drawing, then asks for its settings before the
' placement is committed. The base class handles the drag and placement through an
' AirHandlerEditor wrapper around the same entity. The mouse-up dialog writes ESP and blower
' capacity onto that entity. Declining the dialog or entering invalid values cancels the whole
' operation.
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application

Public Class AddAirHandlerOperation : Inherits DragEntityBase
#Region "  Constructors  "
    ''' <summary>
    ''' Kept so the mouse-up handler can write the dialog values onto the entity that the editor is
    ''' placing.
    ''' </summary>
    Dim AirHandler As AirHandler
    Public Sub New()
        MyClass.New(New AirHandler, Nothing)
    End Sub

    Public Sub New(entity As AirHandler, startPoint As PointG)
        ' must pass the base class the route to set the property 
        ' values without making this class public on its public interface
        MyBase.New(New AirHandlerEditor(entity), startPoint)
        Me.AirHandler = entity

    End Sub
#End Region 'Constructors

#Region " Event Overrides "
    Public Overrides Sub MouseUp(ByVal Button As System.Windows.Forms.MouseButtons, ByVal xScreen As Long,
        ByVal yScreen As Long, ByVal xWorld As Double, ByVal yWorld As Double)

        Using dialog As New AirHandlerInitializeDialog(Me.AirHandler)
            ' The placement is committed only when the dialog returns OK and also reports valid
            ' values; any other result cancels it.
            If dialog.ShowDialog = DialogResult.OK AndAlso dialog.IsValid Then
                Me.AirHandler.ESP = dialog.ESP
                Me.AirHandler.BlowerCapacity = dialog.BlowerCapacity
                MyBase.MouseUp(Button, xScreen, yScreen, xWorld, yWorld)
            Else
                Me.Cancel()
            End If
        End Using


    End Sub
#End Region 'Event Overrides

End Class
