' Lets the user enter a width and height for a rectangular snow melt area, then passes that
' rectangle to an interactive drag operation for placement. Execute fills the dialog with starting
' sizes and reads the confirmed sizes back. It converts each length into drawing world units and
' starts the drag with the rectangle's polygon at the origin. CanExecute enables the command only
' while a document is open.
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Application
Imports Belderio.Units

Public Class AddCustomSnowMeltAreaCommand
    Implements ICommand


#Region " PRIVATE FIELDS "
#End Region
#Region " PROPERTIES "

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

    Private ReadOnly Property Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get

        End Get
    End Property


    Private ReadOnly Property Text As String Implements ICommand.Text
        Get
            Return "Custom..."
        End Get
    End Property


    Private ReadOnly Property ToolTipText As String Implements ICommand.ToolTipText
        Get
            Return "Add a custom size rectangle room."
        End Get
    End Property

#End Region
#Region " METHODS "

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        Return (App.AW.CurrentDocument IsNot Nothing)
    End Function

    Public Sub Execute() Implements ICommand.Execute
        ' The dialog opens at 10 ft by 10 ft, and these values are replaced only when the user
        ' presses OK.
        Dim w As Measure(Of UnitLength) = 10 * UnitLength.Feet
        Dim h As Measure(Of UnitLength) = 10 * UnitLength.Feet
        Dim dialog As New CustomRoomDialog

        If dialog.ShowDialog(w, h) = DialogResult.OK Then
            w = dialog.RoomWidth
            h = dialog.RoomHeight
            ' Each length is converted separately by the current drawing, so the rectangle is
            ' sized in world units rather than feet.
            Dim r As New RectangleG(App.AW.CurrentDocument.CurrentDrawing.ConvertToWorld(w),
                               App.AW.CurrentDocument.CurrentDrawing.ConvertToWorld(h))
            ' The polygon starts at PointG.Origin, and placing it is left to the drag operation
            ' started here.
            App.AW.MainForm.StartDrawingOperation(New DragSnowMeltAreaOperation(r.Polygon, PointG.Origin))
        End If

    End Sub

#End Region


End Class
