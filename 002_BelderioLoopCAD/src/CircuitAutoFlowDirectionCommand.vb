' Command that has the current floorplan's circuit collection set circuit flow directions
' automatically, wrapped in one named transaction. It is enabled only when a document is open and
' its design defaults do not mark it as a snow melt project.
Imports Belderio.CAD.Application

Public Class CircuitAutoFlowDirectionCommand
    Inherits CommandBase

#Region " CONSTRUCTOR "

    Public Sub New()
        'none
    End Sub

#End Region
#Region " PRIVATE SHARED FIELDS "
#End Region
#Region " PRIVATE FIELDS "
#End Region
#Region " SHARED PROPERTIES "
#End Region
#Region " SHARED METHODS "
#End Region
#Region " PUBLIC PROPERTIES "

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Circuit Auto Flow Direction"
        End Get
    End Property

    Public Overrides ReadOnly Property ToolTipText As String
        Get
            Return "Optimzie flow direction of circuits to heat exterior walls"
        End Get
    End Property

#End Region
#Region " PUBLIC METHODS "

    Public Overrides Function CanExecute() As Boolean

        If App.AW.CurrentDocument IsNot Nothing Then
            ' Snow melt projects are excluded, so the command stays disabled for them even when a
            ' document is open.
            If App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If

    End Function


    Public Overrides Sub Execute()
        With App.AW
            ' Begin and Commit bracket the AutoFlow call, so all direction changes are grouped
            ' under the single transaction "Circuit Auto Flow".
            .BeginTransaction("Circuit Auto Flow")
            .CurrentDocument.CurrentFloorplan.Circuits.AutoFlow()
            .CommitTransaction()
        End With
    End Sub

#End Region
#Region " EVENT HANDLERS "
#End Region
End Class
