Imports System.Collections.ObjectModel
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.Library

Namespace Belderio.CAD.Document.DesignValidation

    ''' <summary>A way to fix a design error: a text, and for some an action that applies it.</summary>
    Public Interface IDesignErrorSolution
        ''' <summary>The solution's short name.</summary>
        ReadOnly Property Name As String
        ''' <summary>What the solution does or advises.</summary>
        ReadOnly Property Description As String
        ''' <summary>True when <see cref="Execute"/> applies the solution; False for advice only.</summary>
        ReadOnly Property IsExecutable As Boolean
        ''' <summary>Applies the solution.</summary>
        Sub Execute()
    End Interface

    ''' <summary>The solutions offered for a design error.</summary>
    Public Class DesignSolutionCollection
        Inherits Collection(Of IDesignErrorSolution)
    End Class

    ''' <summary>A solution that is advice only: a name and a text.</summary>
    Public Class DesignErrorTextSolution
        Implements IDesignErrorSolution

        Private ReadOnly m_Name As String
        Private ReadOnly m_Description As String

        ''' <summary>Makes the advice.</summary>
        Public Sub New(ByVal name As String, ByVal description As String)
            m_Name = name
            m_Description = description
        End Sub

        ''' <summary>The advice's short name.</summary>
        Public ReadOnly Property Name As String Implements IDesignErrorSolution.Name
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>The advice.</summary>
        Public ReadOnly Property Description As String Implements IDesignErrorSolution.Description
            Get
                Return m_Description
            End Get
        End Property

        ''' <summary>Always False: advice is not applied by the program.</summary>
        Public ReadOnly Property IsExecutable As Boolean Implements IDesignErrorSolution.IsExecutable
            Get
                Return False
            End Get
        End Property

        ''' <summary>Does nothing: the user applies the advice.</summary>
        Public Sub Execute() Implements IDesignErrorSolution.Execute
        End Sub

    End Class

    ''' <summary>
    ''' A problem found in a design: what it is, the entity (or other object) it concerns, where to
    ''' show it, and the solutions offered.
    ''' </summary>
    Public MustInherit Class DesignError

#Region "Fields"
        Protected m_Key As String = Guid.NewGuid().ToString()
        Protected m_Name As String = ""
        Protected m_Description As String = ""
        Protected m_Entity As Object
        Protected m_Location As PointG
        Protected m_ErrorHelpContextID As Integer
        Protected m_Severity As ErrorSeverity = ErrorSeverity.Error
        Private m_ToolTipText As String
#End Region

        ''' <summary>Makes an error about no particular object.</summary>
        Protected Sub New()
        End Sub

        ''' <summary>Makes an error about the given entity or other object.</summary>
        Protected Sub New(ByVal entity As Object)
            m_Entity = entity
            If TypeOf entity Is CADEntity Then m_Key = DirectCast(entity, CADEntity).ID.ToString() & ";" & Me.GetType().Name
        End Sub

#Region "Properties"
        ''' <summary>The key that tells this error apart in a <see cref="DesignErrorCollection"/>.</summary>
        Public Property Key As String
            Get
                Return m_Key
            End Get
            Set(value As String)
                m_Key = value
            End Set
        End Property

        ''' <summary>The error's title.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>The error explained.</summary>
        Public ReadOnly Property Description As String
            Get
                Return m_Description
            End Get
        End Property

        ''' <summary>The entity or other object the error concerns, or Nothing.</summary>
        Public ReadOnly Property Entity As Object
            Get
                Return m_Entity
            End Get
        End Property

        ''' <summary>The help topic for the error (0 for none).</summary>
        Public ReadOnly Property ErrorHelpContextID As Integer
            Get
                Return m_ErrorHelpContextID
            End Get
        End Property

        ''' <summary>How serious the error is.</summary>
        Public Property Severity As ErrorSeverity
            Get
                Return m_Severity
            End Get
            Set(value As ErrorSeverity)
                m_Severity = value
            End Set
        End Property

        ''' <summary>The kind of error, for grouping; the class name unless overridden.</summary>
        Public Overridable ReadOnly Property Category As String
            Get
                Return Me.GetType().Name
            End Get
        End Property

        ''' <summary>
        ''' Where to mark the error on the drawing: the set location, else the entity's own point
        ''' (a room's label point, a circuit's start, a manifold's point), else Nothing.
        ''' </summary>
        Public Property Location As PointG
            Get
                If m_Location IsNot Nothing Then Return m_Location
                If TypeOf m_Entity Is Room Then Return DirectCast(m_Entity, Room).Polygon.LabelPoint
                If TypeOf m_Entity Is Circuit AndAlso DirectCast(m_Entity, Circuit).Polyline.Points.Count > 0 Then Return DirectCast(m_Entity, Circuit).Polyline.StartPoint
                If TypeOf m_Entity Is Manifold Then Return DirectCast(m_Entity, Manifold).Point
                Return Nothing
            End Get
            Set(value As PointG)
                m_Location = value
            End Set
        End Property

        ''' <summary>The text shown when the pointer rests on the error's mark; the description unless set.</summary>
        Public Property ToolTipText As String
            Get
                If m_ToolTipText Is Nothing Then Return m_Description
                Return m_ToolTipText
            End Get
            Set(value As String)
                m_ToolTipText = value
            End Set
        End Property
#End Region

        ''' <summary>The solutions offered for this error; none unless the kind of error offers some.</summary>
        Public Overridable Function GetSolutions() As DesignSolutionCollection
            Return New DesignSolutionCollection
        End Function

        ''' <summary>The error's title.</summary>
        Public Overrides Function ToString() As String
            Return m_Name
        End Function

    End Class

    ''' <summary>An error whose one solution is a text of advice.</summary>
    Public Class DesignErrorSimpleTextSolution
        Inherits DesignError

        Protected m_SolutionName As String = ""
        Protected m_SolutionDescription As String = ""

        ''' <summary>Makes an error to be filled in by a derived class.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes an error about an object, with its advice.</summary>
        Public Sub New(ByVal key As String, ByVal name As String, ByVal description As String, ByVal entity As Object, ByVal severity As ErrorSeverity, ByVal solutionName As String, ByVal solutionDescription As String)
            MyBase.New(entity)
            m_Severity = severity
            m_Key = key
            m_Name = name
            m_Description = description
            m_SolutionName = solutionName
            m_SolutionDescription = solutionDescription
        End Sub

        ''' <summary>The advice, as the one solution.</summary>
        Public Overrides Function GetSolutions() As DesignSolutionCollection
            Dim result As New DesignSolutionCollection
            result.Add(New DesignErrorTextSolution(m_SolutionName, m_SolutionDescription))
            Return result
        End Function

    End Class

    ''' <summary>An error for which no solution is offered.</summary>
    Public Class DesignErrorSimpleNoSolution
        Inherits DesignError

        ''' <summary>Makes an error about an object.</summary>
        Public Sub New(ByVal name As String, ByVal entity As Object, ByVal severity As ErrorSeverity)
            MyBase.New(entity)
            m_Name = name
            m_Description = name
            m_Severity = severity
        End Sub

        ''' <summary>Makes an error about no particular object.</summary>
        Public Sub New(ByVal name As String, ByVal severity As ErrorSeverity)
            m_Name = name
            m_Description = name
            m_Severity = severity
        End Sub

        ''' <summary>Makes an error about no object, with its key and description.</summary>
        Public Sub New(ByVal key As String, ByVal name As String, ByVal description As String, ByVal severity As ErrorSeverity)
            m_Severity = severity
            m_Key = key
            m_Name = name
            m_Description = description
        End Sub

        ''' <summary>No solutions.</summary>
        Public Overrides Function GetSolutions() As DesignSolutionCollection
            Return New DesignSolutionCollection
        End Function

    End Class

    ''' <summary>An error whose solutions are added to it one by one.</summary>
    Public Class DesignErrorSimple
        Inherits DesignErrorSimpleNoSolution

        Private ReadOnly m_Solutions As New DesignSolutionCollection

        ''' <summary>Makes an error about an object.</summary>
        Public Sub New(ByVal name As String, ByVal entity As Object, ByVal severity As ErrorSeverity)
            MyBase.New(name, entity, severity)
            m_Name = name
            m_Description = name
            m_Severity = severity
        End Sub

        ''' <summary>Makes an error about no particular object, with its key, name, description and severity.</summary>
        Public Sub New(ByVal key As String, ByVal name As String, ByVal description As String, ByVal severity As ErrorSeverity)
            MyBase.New(key, name, description, severity)
            m_Key = key
            m_Name = name
            m_Description = description
            m_Severity = severity
        End Sub

        ''' <summary>Offers one more solution.</summary>
        Public Sub AddSolution(ByVal solution As IDesignErrorSolution)
            m_Solutions.Add(solution)
        End Sub

        ''' <summary>The solutions added.</summary>
        Public Overrides Function GetSolutions() As DesignSolutionCollection
            Dim result As New DesignSolutionCollection
            For Each s In m_Solutions
                result.Add(s)
            Next
            Return result
        End Function

    End Class

    ''' <summary>The errors found in a design, each once by its key.</summary>
    Public Class DesignErrorCollection
        Inherits KeyedCollection(Of String, DesignError)

        Protected Overrides Function GetKeyForItem(ByVal item As DesignError) As String
            Return item.Key
        End Function

        ''' <summary>Adds the error unless one with the same key is there already.</summary>
        Public Shadows Sub Add(ByVal item As DesignError)
            If item Is Nothing OrElse Contains(item.Key) Then Return
            MyBase.Add(item)
        End Sub

        ''' <summary>Adds each error not yet in the list.</summary>
        Public Sub AddRange(ByVal errors As IEnumerable(Of DesignError))
            If errors Is Nothing Then Return
            For Each e In errors
                Add(e)
            Next
        End Sub

        ''' <summary>True when any error stops the design (its HaltDesign).</summary>
        Public ReadOnly Property HasAnyHaltErrors As Boolean
            Get
                Return Me.Any(Function(e) e.HaltDesign)
            End Get
        End Property

        ''' <summary>The errors about the given entity.</summary>
        Public Function ErrorsForEntity(ByVal entity As Object) As List(Of DesignError)
            Return Me.Where(Function(e) e.Entity Is entity).ToList()
        End Function

    End Class

End Namespace
