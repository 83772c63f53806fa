' Groups circuits into one summary per tube type ID and accumulates each group's total length and
' circuit count. The constructor must store the tube type collection before it adds circuits,
' because Add and the nested summary's constructor both resolve TubeTypeID through it.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Units

Namespace Materials
    Public Class CircuitTubeTypeSummaryCADCollection
        Inherits CircuitTubeTypeSummaryCollection

        Private tubeTypeCollection As TubeTypeCollection

        Public Sub New(ByVal circuits As CircuitsCollection, ByVal tubeTypes As TubeTypeCollection)
            tubeTypeCollection = tubeTypes

            For Each circuit As Circuit In circuits
                Me.Add(circuit)
            Next
        End Sub
        Public Overloads Sub Add(ByVal circuit As Circuit)
            Dim TubeType As TubeType = Me.tubeTypeCollection(circuit.TubeTypeID)

            ' The key here is the exact tube type, so two tube types with the same nominal size
            ' stay in separate groups.
            If Me.Contains(TubeType.ID) Then
                Dim circuitTubeTypeSummary As CircuitTubeTypeSummaryCAD = CType(Me.Item(TubeType.ID), CircuitTubeTypeSummaryCAD)
                circuitTubeTypeSummary.Increment(circuit)
            Else
                Dim circuitTubeTypeSummary As New CircuitTubeTypeSummaryCAD(circuit, Me)
                Me.Add(circuitTubeTypeSummary)
            End If
        End Sub

        Public Class CircuitTubeTypeSummaryCAD
            Inherits CircuitTubeTypeSummary

            Private parent As CircuitTubeTypeSummaryCADCollection

            Public Sub New(ByVal circuit As Circuit, ByVal parent As CircuitTubeTypeSummaryCADCollection)
                MyBase.New(parent.tubeTypeCollection(circuit.TubeTypeID), circuit.Length)
                Me.parent = parent
            End Sub

            Public Overloads Sub Increment(ByVal circuit As Circuit)
                ' A circuit of another tube type is ignored. For example, a summary with a total
                ' of 80 that receives a matching circuit of length 40 ends with 120 and one more
                ' circuit counted.
                If circuit.TubeTypeID = Me.m_TubeType.ID Then
                    m_TotalLength += circuit.Length
                    m_NumCircuits += 1
                End If
            End Sub

        End Class

    End Class
End Namespace
