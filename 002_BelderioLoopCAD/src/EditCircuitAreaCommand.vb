' Opens the circuit-area editing view for a circuit area that is either passed in or found at a
' selection point. When only a point is given, Execute looks for a circuit area there. If none is
' found but a radiant area is, it runs ConvertRoomToCircuitAreaCommand and uses the area that
' command adds. The chosen area is shown only if it is among the current floorplan's entities; it
' then becomes the sole selection and the EDITCIRCUITAREAS view opens. IsRadiantAreaAtPoint lets
' callers check in advance whether a point-based command has anything to act on.
Option Explicit On
Option Strict On
Imports System.Data.Common
Imports System.Linq
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Heatloss
Imports CadApp = Belderio.CAD.Application.App

Public Class EditCircuitAreaCommand
    Inherits CommandBase


    ''' <summary>
    ''' Set by the first constructor; otherwise Execute fills it from selectionPoint.
    ''' </summary>
    Private circuitArea As CircuitArea
    Private selectionPoint As PointG


    Public Overrides ReadOnly Property Text As String
        Get
            Return "Edit Circuit Area"
        End Get
    End Property

    ''' <summary>
    ''' True only when a document is open, it is not in radiant quick design, and the edition is not
    ''' HeatCAD. Otherwise the function ends without a Return and yields False. Any exception during
    ''' these checks yields True.
    ''' </summary>
    Public Overrides Function CanExecute() As Boolean
        Try

            If Not CadApp.AW.CurrentDocument Is Nothing Then
                If CadApp.AW.CurrentDocument.RadiantQuickDesign = False Then
                    If LoopCADAddOnBase.Instance.Edition <> LoopCADEditions.HeatCAD Then
                        Return True
                    End If
                End If
            End If
        Catch
            Return True
        End Try


    End Function

    Public Sub New(ByVal circuitArea As CircuitArea)
        Me.circuitArea = circuitArea
    End Sub

    Public Sub New(ByVal selectionPoint As PointG)
        Me.selectionPoint = selectionPoint
    End Sub

    Public Function IsRadiantAreaAtPoint() As Boolean
        If CadApp.AW.CurrentDocument IsNot Nothing And selectionPoint IsNot Nothing Then

            'Find the room at the selected point.
            If CadApp.AW.CurrentDocument.CurrentFloorplan IsNot Nothing Then
                Dim Found_Area As IRadiantArea = CadApp.AW.CurrentDocument.CurrentFloorplan.RadiantAreas.FindAreaAtPoint(selectionPoint)
                If Found_Area IsNot Nothing Then Return True

            End If
        End If
        Return False
    End Function

    Public Overrides Sub Execute()

        If CadApp.AW.CurrentDocument Is Nothing Then
            Return
        End If

        'Find the room at the selected point.
        If CadApp.AW.CurrentDocument.CurrentFloorplan IsNot Nothing AndAlso circuitArea Is Nothing Then

            ' Runs only when no area was passed in, so selectionPoint comes from the point
            ' constructor here.
            circuitArea = CType(CadApp.AW.CurrentDocument.CurrentFloorplan.CircuitAreaEntities.FindAreaAtPoint(selectionPoint), CircuitArea)

            If circuitArea Is Nothing Then
                'If no circuit area exists in the selected location, check if a room is present and convert it to circuitArea
                Dim Found_Area As IRadiantArea = CadApp.AW.CurrentDocument.CurrentFloorplan.RadiantAreas.FindAreaAtPoint(selectionPoint)
                If Found_Area IsNot Nothing Then

                    Dim newCommand As New ConvertRoomToCircuitAreaCommand(Found_Area, selectionPoint)
                    newCommand.Execute()

                    ' If the conversion leaves AddedCircuitArea as Nothing, the check below skips
                    ' the view.
                    circuitArea = newCommand.AddedCircuitArea
                Else
                    Return
                End If

            End If
        End If

        ' An area passed in that is not among the current floorplan's entities opens nothing.
        If circuitArea IsNot Nothing AndAlso CadApp.AW.CurrentDocument.CurrentFloorplan.Entities.Contains(circuitArea) Then

            'Clear the current selection.
            CadApp.AW.CurrentDocument.SelectedObjects.Clear()

            'Select this circuit area.
            CadApp.AW.CurrentDocument.SelectedObjects.Add(circuitArea)

            CadApp.AW.MainForm.ShowViewByName("EDITCIRCUITAREAS")

        End If


    End Sub

End Class
