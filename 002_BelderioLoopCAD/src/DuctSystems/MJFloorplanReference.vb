' Wraps a floorplan drawing for display in lists, and a null drawing stands for the none choice.
' In that case ID returns an empty Guid and Name returns "None".
Imports Belderio.CAD.Document

Namespace DuctSystems
Public Class MJFloorplanReference

    Private Const NONE_TEXT As String = "None"

    Private _floorplan As FloorplanDrawing

    Public ReadOnly Property ID As Guid
        Get
            ' Nothing for a Guid is Guid.Empty, which is the ID a none reference reports.
            Dim guidID As Guid = Nothing

            If _floorplan IsNot Nothing Then
                guidID = _floorplan.ID
            End If

            Return guidID
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Dim floorplanName As String = NONE_TEXT

            If _floorplan IsNot Nothing Then
                floorplanName = _floorplan.Name
            End If

            Return floorplanName
        End Get
    End Property

    Public ReadOnly Property Floorplan As FloorplanDrawing
        Get
            Return _floorplan
        End Get
    End Property

    Public Sub New(ByVal floorplan As FloorplanDrawing)
        Me._floorplan = floorplan
    End Sub

    ''' <summary>
    ''' Returns Name, so list controls show the floorplan name, or "None" for the empty reference.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.Name
    End Function

End Class
End Namespace
