' Reverses the flow direction of the one circuit given at construction, as a single undoable
' transaction.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.CAD

Public Class CircuitReverseFlowCommand
    Inherits CommandBase

#Region "Declarations"
    Private m_Circuit As DrawingEntities.Circuit
#End Region

    Public Sub New(circuit As DrawingEntities.Circuit)
        m_Circuit = circuit
    End Sub

    Public Overrides Sub Execute()
        App.AW.BeginTransaction("Reverse Flow")
        ' The circuit is opened for write before it is changed.
        m_Circuit.OpenForWrite()
        m_Circuit.ReverseFlow()
        App.AW.CommitTransaction()
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Reverse Flow"
        End Get
    End Property

End Class
