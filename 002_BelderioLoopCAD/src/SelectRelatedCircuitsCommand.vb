' Replaces the current selection with every circuit related to what is selected. Execute keeps any
' selected circuits, then widens the set. A lone selected circuit serving one room brings in all
' circuits of that room's heated areas, and circuit vectors bring their parent circuit. Manifolds,
' circuit entries, rooms, snowmelt areas and circuit areas bring the circuits they hold. All
' results go through SafeAdd or SafeAddRange into one new EntityCollection, which becomes the
' document's selection before the view is redrawn. CanExecute enables the command only for a
' document with a current floorplan whose selection holds at least one of the seven entity types
' Execute handles.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document

Public Class SelectRelatedCircuitsCommand
    Inherits CommandBase

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Visual Basic runs the field initializer of _text before this body, so the default menu text
    ''' is set first and then replaced by the given text.
    ''' </summary>
    Public Sub New(text As String)
        _text = text
    End Sub

    Public Overrides ReadOnly Property Text As String
        Get
            Return _text
        End Get
    End Property

    Dim _text As String = "Select Related Circuits"

    Public Overrides Sub Execute()
        If Me.CanExecute Then
            Dim selections As New EntityCollection
            With App.AW.CurrentDocument.SelectedObjects
                ' The empty Catch stops collecting at the first exception, but the partly filled
                ' collection is still assigned as the selection below.
                Try
                    selections.SafeAddRange(.FilterByType(GetType(Circuit)))

                    'If only one circuit is selected, add all circuits connected to the same room
                    If .Count = 1 And .FilterByType(GetType(Circuit)).Count = 1 Then
                        Dim circ As Circuit = .Item(0)
                        If circ.RoomsServed.Count = 1 Then
                            ' circ is reused as the loop variable; the collection expression is
                            ' evaluated once before iterating, so overwriting circ does not change
                            ' which room is walked.
                            For Each circ In circ.RoomsServed(0).RadiantPanel.TubingAreas.HeatedAreas.Circuits
                                selections.SafeAdd(circ)
                            Next
                        End If
                    End If

                    'If circuit vector selected, add all circuit layers that vector belongs to.
                    'No filtering so far required due to vector start position
                    For Each circVertr As CircuitVector In .FilterByType(GetType(CircuitVector))
                        selections.SafeAdd(circVertr.Circuit)
                    Next

                    'Select all circuits on selected manifolds
                    For Each mfld As Manifold In .FilterByType(GetType(Manifold))
                        For Each circ As Circuit In mfld.Circuits
                            selections.SafeAdd(circ)
                        Next
                    Next

                    'Select all circuits on selected circuit entries
                    For Each entry As CircuitEntry In .FilterByType(GetType(CircuitEntry))
                        For Each circ As Circuit In entry.GeneratedCircuits
                            selections.SafeAdd(circ)
                        Next
                    Next

                    'Select all circuits on selected room
                    For Each rm As Room In .FilterByType(GetType(Room))
                        For Each circ As Circuit In rm.FloorRadiantPanel.RadiantTubingAreas.HeatedAreas.Circuits
                            selections.SafeAdd(circ)
                        Next
                    Next

                    'Select all circuits on selected snowmelt area
                    For Each sma As SnowMeltArea In .FilterByType(GetType(SnowMeltArea))
                        For Each circ As Circuit In sma.SnowMeltPanel.TubingAreas.Circuits
                            selections.SafeAdd(circ)
                        Next
                    Next

                    'Select all circuits in selected circuit area
                    For Each circArea As CircuitArea In .FilterByType(GetType(CircuitArea))
                        For Each circ As Circuit In circArea.ContainedCircuits
                            selections.SafeAdd(circ)
                        Next
                    Next
                Catch

                End Try
                ' The gathered set replaces the whole selection, so selected manifolds, rooms and
                ' other non-circuit entities drop out; if nothing was gathered, the selection ends
                ' up empty.
                App.AW.CurrentDocument.SelectedObjects = selections
                App.AW.MainForm.CurrentView.RefreshView()
            End With
        End If
    End Sub

    Public Overrides Function CanExecute() As Boolean
        If App.AW.CurrentDocument IsNot Nothing AndAlso App.AW.CurrentDocument.CurrentFloorplan IsNot Nothing Then
            If App.AW.CurrentDocument.SelectedObjects.Count > 0 Then          'if something is selected
                With App.AW.CurrentDocument.SelectedObjects
                    If .ContainsAny(GetType(CircuitVector)) Or _
                       .ContainsAny(GetType(Manifold)) Or _
                       .ContainsAny(GetType(Room)) Or _
                       .ContainsAny(GetType(CircuitEntry)) Or _
                       .ContainsAny(GetType(SnowMeltArea)) Or _
                       .ContainsAny(GetType(Circuit)) Or _
                       .ContainsAny(GetType(CircuitArea)) Then
                        Return True
                    End If
                End With
            End If
        End If

        Return False

    End Function
End Class
