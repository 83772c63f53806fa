' Offers changing a circuit's tube type as a named solution to a design error, and reports itself
' as executable.
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document.DrawingEntities

Public Class IncreaseTubeSizeSolution
    Implements IDesignErrorSolution

    Private m_Circuit As Circuit

    ''' <summary>
    ''' Keeps the circuit that the suggested tube change refers to.
    ''' </summary>
    Public Sub New(circuit As Circuit)
        m_Circuit = circuit
    End Sub

    Private ReadOnly Property Description As String _
      Implements IDesignErrorSolution.Description
        Get
            Return "Change tubing to ??."
        End Get
    End Property

    Public Sub Execute() Implements IDesignErrorSolution.Execute

    End Sub

    Private ReadOnly Property IsExecutable As Boolean _
        Implements IDesignErrorSolution.IsExecutable
        Get
            Return True
        End Get
    End Property

    Private ReadOnly Property Name As String _
       Implements IDesignErrorSolution.Name
        Get
            Return "Change Tube Type"
        End Get
    End Property
End Class
