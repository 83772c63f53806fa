' Starts a freehand circuit-drawing operation from the drawing view, optionally seeded with a
' first point given at construction.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD.Main
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application

Public Class FreehandDrawCommand
	Implements ICommand

Private firstPoint As PointG = Nothing

Public Sub New()
MyBase.New()
End Sub

Public Sub New(ByVal firstPoint As PointG)
MyBase.New()
Me.firstPoint = firstPoint
End Sub

Public Function CanExecute() As Boolean Implements ICommand.CanExecute
Return App.AW.MainForm.IsDrawingView
End Function

''' <summary>
''' The repeat command is stored without the first point, so repeating the last command starts a
''' fresh unseeded drawing rather than reusing this point.
''' </summary>
Public Sub Execute() Implements ICommand.Execute
App.AW.MainForm.StartDrawingOperation(New DrawCircuitOperation(firstPoint))
App.AW.LastDrawingCommand = New FreehandDrawCommand()
End Sub

''' <summary>
''' Both image properties and Shortcut return Nothing, so callers get no image or key binding from
''' this command.
''' </summary>
ReadOnly Property Belderio_CAD_Application_ICommand_LargeImage As Image Implements ICommand.LargeImage
Get
Return Nothing
End Get
End Property

Private ReadOnly Property Belderio_CAD_Application_ICommand_SmallImage As Image Implements ICommand.SmallImage
Get
Return Nothing
End Get
End Property

Private ReadOnly Property Belderio_CAD_Application_ICommand_Text As String Implements ICommand.Text
Get
Return "Freehand Draw"
End Get
End Property

Private ReadOnly Property Belderio_CAD_Application_ICommand_ToolTipText As String Implements ICommand.ToolTipText
Get
Return "Draw Circuits"
End Get
End Property

Private ReadOnly Property Belderio_CAD_Application_ICommand_Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
Get
Return Nothing
End Get
End Property
End Class
