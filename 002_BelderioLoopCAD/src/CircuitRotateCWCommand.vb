' Rotates the circuit layout pattern clockwise for each selected layout area that has a circuit
' entry, then regenerates that area's circuits. All areas change in one transaction. With nothing
' selected, a message is shown and nothing changes.
Imports Belderio.CAD.Geometry
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Application

Public Class CircuitRotateCWCommand
    Inherits CircuitEntryCommandBase


    Public Sub New()

    End Sub

    Public Sub New(circuitEntry As CircuitEntry)
        MyBase.New(circuitEntry)
    End Sub

    Public Overrides Sub Execute()

        Dim selectedLayoutAreas As EntityCollection = GetSelectedAreas()

        ' Areas without a circuit entry are skipped, but they still count toward this selection
        ' test.
        If selectedLayoutAreas.Count > 0 Then
            App.AW.BeginTransaction("Rotate Circuits")
            For Each area As ICircuitLayoutArea In selectedLayoutAreas
                If area.CircuitEntry IsNot Nothing Then
                    area.OpenForWrite()
                    ' The leaders are disconnected before the settings are rotated. The circuits
                    ' returned go to GenerateCircuits with 1 as the last argument.
                    Dim circuits As CircuitsCollection = area.CircuitEntry.DisconnectLeaders
                    area.LayoutSettings.RotateCW()
                    CircuitLayoutFunctions.GenerateCircuits(circuits, area.CircuitEntry, 1)
                    ' The view refreshes after each area, inside the open transaction.
                    App.AW.CurrentView.RefreshView()
                End If
            Next
            App.AW.CommitTransaction()
        Else
            Dim msgTitle = "No Circuit or Room Selected!"
            Dim errMsg = "Please select an automatic circuit or room before attempting to rotate the circuit layout pattern."
            MsgBox(errMsg, MsgBoxStyle.OkOnly, msgTitle)
        End If

    End Sub


    Public Overrides ReadOnly Property LargeImage As Image
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property SmallImage As Image
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Rotate CW"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Rotate Circuits Clockwise"
        End Get
    End Property
End Class
