' Splits the one selected manifold into several, so that none carries more than a user-given
' number of circuits. Execute checks CanExecute, asks for the limit with the default prefilled,
' and passes any value above 1 to SplitManifold, which reads the same single selected manifold
' again. SplitManifold works inside one transaction. It copies the manifold, hands circuits to the
' copies in sorted order, then lines all manifolds up side by side and pulls each circuit's ends
' onto its manifold's point.
Imports Belderio.CAD
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application

''' <summary>
''' Command for splitting a manifold into multiple manifolds.
''' </summary>
Public Class SplitManifoldCommand : Inherits CommandBase

    ''' <summary>
    ''' The answer prefilled in the circuit-limit prompt; it is 10 unless it was set through the
    ''' constructor or DefaultMaxCircuits.
    ''' </summary>
    Private m_defaultMaxCircuits As Integer = 10

    Public Sub New()
        ' create a new instance of the split manifold command
    End Sub
    Public Sub New(ByVal defaultMaxCircuits As Integer)
        ' create an instance of the split manifold with a value for the default max circuits.
        ' Used mainly when we auto size manifolds from input settings in the heat loss calculator. 
        m_defaultMaxCircuits = defaultMaxCircuits
    End Sub

    Public Property DefaultMaxCircuits() As Integer
        Get
            Return m_defaultMaxCircuits
        End Get
        Set(ByVal Value As Integer)
            m_defaultMaxCircuits = Value
        End Set
    End Property

    Public Overrides Sub Execute()

        If CanExecute() Then
            ' Index 0 is the only manifold, because CanExecute requires exactly one manifold in
            ' the selection.
            Dim manifold As Manifold = CType(App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Manifold))(0), Manifold)

            Dim input As String = InputBox$("What is the maximum number of circuits on a manifold?" & vbCrLf & vbCrLf & "The selected manifold has " & manifold.NumberOfCircuits.ToString() & " circuits.", "Split Manifold", m_defaultMaxCircuits.ToString(), -1, -1)
            ' Val reads only a leading number, so non-numeric text gives 0 and leads to the error
            ' message; a cancelled prompt returns an empty string and ends with no message.
            Dim maxCircuits As Integer = CInt(Val(input))

            If maxCircuits > 1 Then
                SplitManifold(maxCircuits)
            ElseIf input <> String.Empty Then
                MsgBox("You must enter a value > 1 to use the split manifold command.", MsgBoxStyle.OkOnly, App.AW.MainAddOn.ApplicationName)
            End If

        Else
            MsgBox("To use this command you must selected a manifold that has more than one circuit attached.", MsgBoxStyle.OkOnly, App.AW.MainAddOn.ApplicationName)
        End If
    End Sub

   Private Sub SplitManifold(ByVal maxCircuitsOnManifold As Integer)

        Dim newManifolds As New ManifoldCollection
        Dim manifoldToSplit As Manifold = CType(App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Manifold))(0), Manifold)

        Dim circuits As CircuitsCollection = manifoldToSplit.SortedCircuits
        ' Example: 23 circuits with a limit of 10 gives Ceiling(2.3) = 3 manifolds.
        Dim numberOfManifolds As Integer = CInt(Math.Ceiling(circuits.Count / maxCircuitsOnManifold))

        App.AW.BeginTransaction("Split Manifold")

        ' Every circuit and the manifold are opened for write inside the transaction before any of
        ' them are changed.
        For Each circuit As Circuit In circuits
            circuit.OpenForWrite()
        Next

        manifoldToSplit.OpenForWrite()

        Dim newManifold As Manifold = Nothing

        ' Only numberOfManifolds - 1 copies are made. Each copy takes the first
        ' maxCircuitsOnManifold circuits still in the sorted list, and the original keeps what
        ' remains: 10, 10 and 3 in the example above.
        For i As Integer = 1 To numberOfManifolds - 1   ' create new manifolds
            newManifold = manifoldToSplit.Copy()
            manifoldToSplit.Floorplan.Entities.Add(newManifold)
            newManifolds.Add(newManifold)

            For x As Integer = 0 To maxCircuitsOnManifold - 1
                Dim circuit As Circuit = circuits(0)
                circuit.ManifoldID = newManifold.ID
                circuits.RemoveAt(0)
            Next
        Next

        ' The original is added last, so it takes the final slot in the row.
        newManifolds.Add(manifoldToSplit)

        Dim firstPoint As PointG = manifoldToSplit.Vector.Points.LowestLeftMostPoint
        Dim SecondPoint As PointG = manifoldToSplit.Vector.OppositePoint(firstPoint)

        Dim vector As Geometry.Vector = New Geometry.Vector(SecondPoint, firstPoint)

        ' The row's length is 26 units per manifold, for example 78 for 3 manifolds.
        vector.SetLength(26.0 * numberOfManifolds)
        Dim startPoint As PointG = vector.GetMidPoint()

        vector = vector.ReverseVector

        Dim manifoldToDraw As Manifold = Nothing
        Dim circuitEndPoint As PointG
        Dim i2 As Integer = 0
        For Each manifoldToDraw In newManifolds
            ' Slot centres lie at 13, 39 and 65 along the reversed vector, measured from its first
            ' point. Each manifold also takes the original's rotation.
            manifoldToDraw.Point = vector.PointAlongVector(i2 * 26 + 13, vector.Point1)
            manifoldToDraw.Rotation = manifoldToSplit.Rotation

            ' set circuit end points.
            i2 += 1

            For Each circuit In manifoldToDraw.Circuits
                ' Circuits flagged IsVirtualManifold keep their polyline ends; every other circuit
                ' has both ends moved onto the manifold's new point and is regenerated.
                If Not circuit.IsVirtualManifold Then
                    circuit.Polyline.StartPoint.SetEqualTo(manifoldToDraw.Point)
                    circuit.Polyline.EndPoint.SetEqualTo(manifoldToDraw.Point)
                    circuit.Regen()
                End If
            Next
        Next

        App.AW.CommitTransaction()
    End Sub

    Public Overrides ReadOnly Property Text As String

        Get
            Return "Split Manifold"
        End Get
    End Property


    Public Overrides Function CanExecute() As Boolean
        ' Enabled only when a document is open, it is not a radiant quick design, exactly one
        ' manifold is selected and that manifold has more than one circuit; Execute and
        ' SplitManifold rely on these checks.
        If App.AW.CurrentDocument IsNot Nothing AndAlso Not App.AW.CurrentDocument.RadiantQuickDesign AndAlso App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Manifold)).Count = 1 Then
            Dim manifold As Manifold = CType(App.AW.CurrentDocument.SelectedObjects.FilterByType(GetType(Manifold))(0), Manifold)
            If manifold.NumberOfCircuits > 1 Then
                Return True
            End If
        End If

        Return False
    End Function
End Class
