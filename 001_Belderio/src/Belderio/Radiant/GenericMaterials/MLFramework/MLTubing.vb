Imports System.Collections.ObjectModel
Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials.MLFramework

#Region " Pipe network "
    ''' <summary>
    ''' A drawn supply or return pipe.
    ''' </summary>
    Public Class MLPipe
        Inherits MLObject

        ''' <summary>A pipe made from the drawing's pipe.</summary>
        Public Sub New(ByVal id As String, ByVal source As Object)
            MyBase.New(id, source)
        End Sub

        ''' <summary>Length.</summary>
        Public Property Length As Measure(Of UnitLength) = UnitLength.Zero
        ''' <summary>Flow.</summary>
        Public Property FlowRate As Measure(Of UnitVolumetricFlowRate)
        ''' <summary>Tube type.</summary>
        Public Property TubeType As TubeType
        ''' <summary>Fittings along the pipe.</summary>
        Public ReadOnly Property InlineFittings As New MLKeyedCollection(Of MLInlineFitting)

    End Class

    ''' <summary>Pipes keyed by ID.</summary>
    Public Class MLPipeCollection
        Inherits MLKeyedCollection(Of MLPipe)
    End Class

    ''' <summary>
    ''' A fitting set along a pipe (a valve, a union ...).
    ''' </summary>
    Public Class MLInlineFitting
        Inherits MLObject

        ''' <summary>A fitting made from the drawing's inline fitting.</summary>
        Public Sub New(ByVal id As Object, ByVal source As Object)
            MyBase.New(If(id Is Nothing, Nothing, id.ToString()), source)
        End Sub

        ''' <summary>Kind of fitting (the drawing's value).</summary>
        Public Property FittingType As Object

    End Class

    ''' <summary>
    ''' A node of the pipe network where pipes meet: its fitting, extra components, and the error
    ''' text when no fitting fits.
    ''' </summary>
    Public Class MLPipeNode

        ''' <summary>The fitting at the node, or Nothing.</summary>
        Public Property Fitting As Fittings.IPipeFitting
        ''' <summary>Components added at the node.</summary>
        Public ReadOnly Property AdditionalComponents As New List(Of Quotation.Component)
        ''' <summary>The pipes meeting at the node.</summary>
        Public ReadOnly Property Pipes As New MLPipeCollection
        ''' <summary>Text of the node.</summary>
        Public Property NodeText As String = String.Empty
        ''' <summary>Description of a fitting the user typed.</summary>
        Public Property CustomFittingDescription As String = String.Empty
        ''' <summary>True when no fitting could be found.</summary>
        Public Property ErrorFlag As Boolean

    End Class
#End Region

#Region " Tubing summaries "
    ''' <summary>
    ''' Tube length of one tube type and how many circuits (or pipes) make it up.
    ''' </summary>
    Public Class CircuitTubeTypeSummary

        Protected m_TubeType As TubeType
        Protected m_TotalLength As Measure(Of UnitLength)
        Protected m_NumCircuits As Integer

        ''' <summary>A summary holding the first length.</summary>
        Public Sub New(ByVal tubeType As TubeType, ByVal length As Measure(Of UnitLength))
            m_TubeType = tubeType
            m_TotalLength = If(length, UnitLength.Zero)
            m_NumCircuits = 1
        End Sub

        ''' <summary>Tube type (Nothing for unknown tubing).</summary>
        Public ReadOnly Property TubeType As TubeType
            Get
                Return m_TubeType
            End Get
        End Property

        ''' <summary>Tube type ID (empty for unknown tubing).</summary>
        Public ReadOnly Property ID As String
            Get
                Return If(m_TubeType Is Nothing, String.Empty, m_TubeType.ID)
            End Get
        End Property

        ''' <summary>Tube type text.</summary>
        Public ReadOnly Property Text As String
            Get
                Return If(m_TubeType Is Nothing, String.Empty, m_TubeType.Text)
            End Get
        End Property

        ''' <summary>Total length.</summary>
        Public ReadOnly Property TotalLength As Measure(Of UnitLength)
            Get
                Return m_TotalLength
            End Get
        End Property

        ''' <summary>Number of circuits or pipes.</summary>
        Public ReadOnly Property NumCircuits As Integer
            Get
                Return m_NumCircuits
            End Get
        End Property

        ''' <summary>Adds a length of the same tube.</summary>
        Public Sub Increment(ByVal length As Measure(Of UnitLength))
            If length IsNot Nothing Then m_TotalLength += length
            m_NumCircuits += 1
        End Sub

    End Class

    ''' <summary>
    ''' Tubing summaries keyed by tube type ID.
    ''' </summary>
    Public Class CircuitTubeTypeSummaryCollection
        Inherits KeyedCollection(Of String, CircuitTubeTypeSummary)

        Protected Overrides Function GetKeyForItem(ByVal item As CircuitTubeTypeSummary) As String
            Return item.ID
        End Function

        ''' <summary>Adds length of the tube type, to its summary when there is one.</summary>
        Public Sub AddLength(ByVal tubeType As TubeType, ByVal length As Measure(Of UnitLength))
            Dim key As String = If(tubeType Is Nothing, String.Empty, tubeType.ID)
            If Contains(key) Then
                Item(key).Increment(length)
            Else
                Add(New CircuitTubeTypeSummary(tubeType, length))
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Tubing summaries of a materials list, optionally made from circuits.
    ''' </summary>
    Public Class CircuitTubeTypeSummaryMLCollection
        Inherits CircuitTubeTypeSummaryCollection

        ''' <summary>An empty summary.</summary>
        Public Sub New()
        End Sub

        ''' <summary>The circuits' tube lengths by tube type.</summary>
        Public Sub New(ByVal circuits As MLCircuitCollection)
            For Each c As MLCircuit In circuits
                AddLength(c.TubeType, c.Length)
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Tube length of one nominal size.
    ''' </summary>
    Public Class CircuitSizeSummary

        Protected m_size As NominalPipeSize
        Protected m_TotalLength As Measure(Of UnitLength)
        Protected m_NumCircuits As Integer

        ''' <summary>A summary holding the first length.</summary>
        Public Sub New(ByVal size As NominalPipeSize, ByVal length As Measure(Of UnitLength))
            m_size = size
            m_TotalLength = If(length, UnitLength.Zero)
            m_NumCircuits = 1
        End Sub

        ''' <summary>Nominal size.</summary>
        Public ReadOnly Property Size As NominalPipeSize
            Get
                Return m_size
            End Get
        End Property

        ''' <summary>Total length.</summary>
        Public ReadOnly Property TotalLength As Measure(Of UnitLength)
            Get
                Return m_TotalLength
            End Get
        End Property

        ''' <summary>Number of circuits.</summary>
        Public ReadOnly Property NumCircuits As Integer
            Get
                Return m_NumCircuits
            End Get
        End Property

        ''' <summary>Adds a circuit's length.</summary>
        Public Sub Increment(ByVal length As Measure(Of UnitLength))
            If length IsNot Nothing Then m_TotalLength += length
            m_NumCircuits += 1
        End Sub

    End Class

    ''' <summary>
    ''' Size summaries keyed by nominal size.
    ''' </summary>
    Public Class CircuitSizeSummaryCollection
        Inherits KeyedCollection(Of NominalPipeSize, CircuitSizeSummary)

        Protected Overrides Function GetKeyForItem(ByVal item As CircuitSizeSummary) As NominalPipeSize
            Return item.Size
        End Function

        ''' <summary>The sizes from smallest to largest, for example 1/2", 5/8".</summary>
        Public ReadOnly Property SizesString As String
            Get
                Return String.Join(", ", Me.Select(Function(s) s.Size).OrderBy(Function(s) s).Select(Function(s) s.Text))
            End Get
        End Property

    End Class
#End Region

End Namespace
