' Groups circuits by nominal pipe size, so circuits whose tube types differ but share a size are
' counted together. Each circuit's TubeTypeID is resolved through the outer collection's tube type
' collection. The nested summary keeps a reference to the outer collection so that it can repeat
' the same lookup when more circuits arrive. The first circuit of a size creates that size's
' summary, and later circuits of the same size are added into it.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units

Namespace Materials
    Public Class CircuitSizeSummaryCADCollection
        Inherits CircuitSizeSummaryCollection

        Private tubeTypeCollection As TubeTypeCollection

        Public Sub New(ByVal tubeTypes As TubeTypeCollection)
            Me.tubeTypeCollection = tubeTypes
        End Sub
        ''' <summary>
        ''' Constructor
        ''' </summary>
        Public Sub New(ByVal circuits As CircuitsCollection, ByVal tubeTypes As TubeTypeCollection)
            Me.New(tubeTypes)

            For Each circuit As Circuit In circuits
                Me.Add(circuit)
            Next

        End Sub
        ''' <summary>
        ''' Add one <see cref="Circuit">circuit</see> to the collection
        ''' </summary>
        Public Overloads Sub Add(ByVal circuit As Circuit)
            ' The circuit's TubeTypeID must be present in the tube type collection, because its
            ' nominal size is the grouping key.
            Dim tubeType As TubeType = Me.tubeTypeCollection(circuit.TubeTypeID)

            If Me.Contains(tubeType.NominalSize) Then
                ' The cast works only because each item stored under a size key is created by the
                ' Else branch below.
                Dim circuitSizeSummary As CircuitSizeSummaryCAD = CType(Me.Item(tubeType.NominalSize), CircuitSizeSummaryCAD)
                circuitSizeSummary.IncrementCircuit(circuit)
            Else
                ' For example, a first circuit of length 100 creates a summary starting from 100,
                ' and a second circuit of the same size with length 50 passes 50 to Increment.
                Dim circuitSizeSummary As New CircuitSizeSummaryCAD(circuit, tubeType, Me)
                Me.Add(circuitSizeSummary)
            End If
        End Sub

        Protected Class CircuitSizeSummaryCAD
            Inherits CircuitSizeSummary

            Private parent As CircuitSizeSummaryCADCollection
            Public Sub New(ByVal circuit As Circuit, ByVal TubeType As TubeType, ByVal parent As CircuitSizeSummaryCADCollection)
                MyBase.New(parent.tubeTypeCollection(circuit.TubeTypeID).NominalSize, circuit.Length)
                Me.parent = parent
                m_size = Me.parent.tubeTypeCollection(circuit.TubeTypeID).NominalSize
            End Sub
            Public Sub IncrementCircuit(ByVal Circuit As Circuit)
                Dim size As NominalPipeSize = Me.parent.tubeTypeCollection(Circuit.TubeTypeID).NominalSize
                ' A circuit whose tube type resolves to a different size is ignored without being
                ' counted or reported.
                If size = m_size Then
                    MyBase.Increment(Circuit.Length)
                End If
            End Sub
        End Class
    End Class


End Namespace
