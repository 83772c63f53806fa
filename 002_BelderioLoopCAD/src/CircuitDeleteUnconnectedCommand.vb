' Deletes circuits on the current floorplan that have at most one point, or that have no manifold
' connection and are shorter than a length the user enters. The entry is parsed through the
' circuit length input template, so it is read in that template's unit, and 0 removes the length
' limit. Deletions and a radiant system recalculation share one transaction, and then the user is
' told the count.
Imports Belderio.CAD.Application
Imports Belderio.Units

Public Class CircuitDeleteUnconnectedCommand
    Inherits CommandBase

#Region " CONSTRUCTOR "

    Public Sub New()
        'none
    End Sub

#End Region
#Region " PRIVATE SHARED FIELDS "
#End Region
#Region " PRIVATE FIELDS "
#End Region
#Region " SHARED PROPERTIES "
#End Region
#Region " SHARED METHODS "
#End Region
#Region " PUBLIC PROPERTIES "

    Public Overrides ReadOnly Property Text As String
        Get
            Return "Delete All Unconnected Circuits..."
        End Get
    End Property

#End Region
#Region " PUBLIC METHODS "

    Public Overrides Sub Execute()

        ' This 4 ft value is never used as the limit, because the input below either clears it,
        ' passes it to TryParse, or exits.
        Dim minLength As Measure(Of UnitLength) = 4 * UnitLength.Feet

        If App.AW.CurrentDocument IsNot Nothing Then

            Dim delete As New CAD.Document.CircuitsCollection

            Dim unitSymbol As String = LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.Unit.Symbol

            'get the min circuit length to delete.
            Dim i As String = InputBox("Delete unconnected circuits with a length less than: (" & unitSymbol & ")" & vbNewLine & vbNewLine & "(Enter '0' for all)", "Delete Unconnected Circuits", "0")

            ' Only the exact text "0" means no limit. An entry such as "0.0" is numeric but fails
            ' the > 0 check, and an empty or cancelled entry is not numeric. Both exit before
            ' anything is deleted and skip the final view refresh.
            If i = "0" Then
                minLength = Nothing
            ElseIf IsNumeric(i) Then

                Dim lengthValue As Double = Val(i)

                If lengthValue > 0 Then
                    If Not LoopCADAddOnBase.MeasureInputTemplates.CircuitLengthTemplate.TryParse(lengthValue, minLength) Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            'loop through all circuits and find all unconnected circuits less than the min length.
            For Each c As CAD.Document.DrawingEntities.Circuit In App.AW.CurrentDocument.CurrentFloorplan.Circuits
                ' Circuits with one point or fewer are deleted whatever their length or
                ' connection.
                If c.Polyline.Points.Count <= 1 Then
                    delete.Add(c)
                ElseIf Not c.IsManifoldConnected Then
                    ' With no limit, every unconnected circuit is collected. Otherwise the
                    ' comparison is strict, so a 4 ft limit deletes a 3 ft circuit but keeps one
                    ' of exactly 4 ft.
                    If minLength IsNot Nothing Then
                        If c.Length < minLength Then
                            delete.Add(c)
                        End If
                    Else
                        delete.Add(c)
                    End If
                End If
            Next

            'delete any circuits identified
            If delete.Count > 0 Then
                App.AW.BeginTransaction("Delete Circuits")

                For Each c As CAD.Document.DrawingEntities.Circuit In delete
                    c.Delete()
                Next

                ' The recalculation runs inside the same transaction, after the deletions.
                EditorFunctions.RecalculateRadiantSystem(App.AW.CurrentDocument.CurrentFloorplan.Circuits)

                App.AW.CommitTransaction()
            End If

            If App.AW.MainForm IsNot Nothing Then
                If delete.Count > 0 Then
                    MsgBox(delete.Count & " circuit(s) deleted.", MsgBoxStyle.OkOnly, "Delete Circuits")
                Else
                    MsgBox("No circuits were deleted.", MsgBoxStyle.OkOnly, "Delete Circuits")
                End If
            End If
        End If

        App.AW.CurrentView.RefreshView()

    End Sub

#End Region
#Region " EVENT HANDLERS "
#End Region
End Class
