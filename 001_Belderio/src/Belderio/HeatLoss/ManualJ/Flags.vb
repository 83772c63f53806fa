Imports Belderio.Library

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>Something the calculation found worth telling the designer.</summary>
    Public Class JFlag
        Public Sub New(scope As String, description As String, severity As ErrorSeverity)
            Me.Scope = scope
            Me.Description = description
            Me.Severity = severity
        End Sub

        ''' <summary>What the flag is about (the house or a room's name).</summary>
        Public ReadOnly Property Scope As String
        ''' <summary>The flag's subject, as the review page looks it up (the scope).</summary>
        Public ReadOnly Property Name As String
            Get
                Return Scope
            End Get
        End Property
        ''' <summary>What was found.</summary>
        Public ReadOnly Property Description As String
        ''' <summary>How serious it is.</summary>
        Public ReadOnly Property Severity As ErrorSeverity

        Public Overrides Function ToString() As String
            Return Scope & ": " & Description
        End Function
    End Class

    ''' <summary>Flags of a calculation.</summary>
    Public Class JFlagCollection
        Inherits System.Collections.ObjectModel.Collection(Of JFlag)
    End Class
End Namespace
