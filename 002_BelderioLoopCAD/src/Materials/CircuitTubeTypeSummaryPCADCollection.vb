Imports Belderio.Library.SortAlphaNum
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials.MLFramework
Imports Belderio.Library
Imports Belderio.Units

Namespace Materials
    ''' <summary>
    ''' Groups pipes by tube type, keeping one summary per tube type ID with its circuit count and
    ''' total tube length.
    ''' </summary>
    Public Class CircuitTubeTypeSummaryPCADCollection
        Inherits CircuitTubeTypeSummaryCollection


        ''' <summary>The tube type collection (PCAD) used to calculate the materials</summary>
        ''' <remarks>Needed because PCAD tube types have different names for the same tube types the backend uses</remarks>
        Dim tubeTypes As TubeTypeCollection

        ''' <summary>
        ''' tubeTypes must be assigned before the loop, because Add and the summary constructor look
        ''' up tube types through it.
        ''' </summary>
        Sub New(ByVal pipes As PipeCollection, ByVal tubeTypes As TubeTypeCollection)
            ' --- Parameters ---
            Me.tubeTypes = tubeTypes

            ' --- Get circuits and determine unique circuit types ---
            For Each pipe In pipes.RemoveSuppliedByOthers
                Add(pipe)
            Next
        End Sub


        ''' <summary>
        ''' Pipes with an empty tube type ID are skipped before the lookup, so they never reach
        ''' tubeTypes.
        ''' </summary>
        Overloads Sub Add(ByVal pipe As Pipe)
            ' --- Ignoring in case the material is supplied by others or a new tube type ---
            If pipe.SuppliedByOthers Or pipe.TubeTypeID = String.Empty Then Exit Sub

            ' --- Tube type ---
            Dim tt As TubeType = tubeTypes(pipe.TubeTypeID)

            ' --- Adding a new tube type or not ---
            If Contains(tt.ID) Then
                Dim ctt As CircuitTubeTypeSummaryPCAD = Item(tt.ID)
                ' Adds this pipe's length and one circuit to the summary already held for its tube
                ' type.
                ctt.Increment(pipe)
            Else
                ' --- Adding the new tube type ---
                Dim ctt As New CircuitTubeTypeSummaryPCAD(pipe, Me)
                Add(ctt)
            End If
        End Sub

        Sub SortBySize(Optional ByVal sortOrder As SortOrder = SortOrder.Ascending)
            ' The property is named by string, so renaming SortString breaks this sort without a
            ' compile error.
            SortByAlphaNum(Of CircuitTubeTypeSummary)(Me, "SortString", sortOrder)
        End Sub


        Class CircuitTubeTypeSummaryPCAD
            Inherits CircuitTubeTypeSummary

            Dim parent As CircuitTubeTypeSummaryPCADCollection

            ''' <summary>Set in the last constructor call</summary>
            Property SortString As String

            Sub New(ByVal pipe As Pipe, ByVal parent As CircuitTubeTypeSummaryPCADCollection)
                MyBase.New(parent.tubeTypes(pipe.TubeTypeID), pipe.Length)

                ' --- Parameters ---
                Me.parent = parent

                ' --- Sort string ---
                If String.IsNullOrEmpty(SortString) Then
                    ' The first pipe of each tube type sets the sort key; later pipes of that type
                    ' leave it unchanged.
                    SortString = pipe.SortString
                End If
            End Sub

            Sub Increment(ByVal pipe As Pipe)
                ' A pipe of another tube type is ignored. Two pipes of the same type, 80 and 95
                ' long, give a total of 175.
                If pipe.TubeTypeID = m_TubeType.ID Then
                    m_TotalLength += CType(pipe.Length, Measure(Of UnitGeneric))
                    m_NumCircuits += 1
                End If
            End Sub
        End Class
    End Class
End Namespace
