' Asks the user to confirm, then deletes every circuit area on the current floorplan inside a
' single transaction named "Delete Circuit Areas".
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD

Public Class DeleteAllCircuitAreasCommand : Inherits CommandBase
    ''' <summary>
    ''' The command is available only when a document with a current floorplan is open, so Execute
    ''' can use CurrentFloorplan without a null check.
    ''' </summary>
    Public Overrides Function CanExecute() As Boolean
        Return Not App.AW.CurrentDocument Is Nothing AndAlso Not App.AW.CurrentDocument.CurrentFloorplan Is Nothing
    End Function
    Public Overrides ReadOnly Property Text As String
        Get
            Return "Delete All Circuit Areas"
        End Get
    End Property
    Public Overrides Sub Execute()
        Dim Message As String = "This command will delete all the Circuit Areas on the floorplan." & vbCrLf & vbCrLf & "Press 'OK' to continue."
        ' Cancel leaves the floorplan untouched. OK deletes every circuit area within one
        ' transaction.
        If MsgBox(Message, MsgBoxStyle.OkCancel, "Delete Circuit Areas") = MsgBoxResult.Ok Then
            ' The begin and commit calls bracket all the deletions, so they form one transaction.
            App.AW.BeginTransaction("Delete Circuit Areas")
            For Each CircuitArea As CircuitArea In App.AW.CurrentDocument.CurrentFloorplan.CircuitAreaEntities
                CircuitArea.Delete()
            Next
            App.AW.CommitTransaction()
        End If

    End Sub
End Class
