Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities

''' <summary>
''' Joins a pipe with the pipes that continue it: as long as one of its end nodes joins it to exactly
''' one other pipe that JoinTwoPipeSegments can join it with, the two are joined into this pipe.
''' All the joins are one undo step.
''' </summary>
Public Class JoinAllPipeSegments
    Inherits CommandBase

    Private ReadOnly m_Pipe As Pipe

    ''' <summary>A command joining pipe with the pipes that continue it.</summary>
    Public Sub New(ByVal pipe As Pipe)
        m_Pipe = pipe
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Join All Pipe Segments"
        End Get
    End Property

    Public Overrides Sub Execute()
        If Not CanExecute() Then Exit Sub
        App.AW.BeginTransaction(Text)
        Try
            ' Each join removes the other pipe, so the loop ends when no continuing pipe is left.
            Dim join = NextJoin()
            While join IsNot Nothing
                join.Execute()
                join = NextJoin()
            End While
        Finally
            App.AW.CommitTransaction()
        End Try
    End Sub

    ''' <summary>True when at least one pipe continues this one and can be joined to it.</summary>
    Public Overrides Function CanExecute() As Boolean
        Return m_Pipe IsNot Nothing AndAlso m_Pipe.ParentDrawing IsNot Nothing AndAlso NextJoin() IsNot Nothing
    End Function

    ' The join of this pipe with a pipe continuing it at one of its end nodes, or Nothing.
    Private Function NextJoin() As JoinTwoPipeSegments
        For Each node In {m_Pipe.StartNode, m_Pipe.EndNode}
            If node Is Nothing OrElse node.Degree <> 2 Then Continue For
            Dim other = node.AllPaths.OfType(Of Pipe)().FirstOrDefault(Function(p) p IsNot m_Pipe)
            If other Is Nothing OrElse other.ParentDrawing Is Nothing Then Continue For
            Dim selection As New EntityCollection
            selection.Add(m_Pipe)
            selection.Add(other)
            Dim join As New JoinTwoPipeSegments(selection)
            If join.CanExecute() Then Return join
        Next
        Return Nothing
    End Function

End Class
