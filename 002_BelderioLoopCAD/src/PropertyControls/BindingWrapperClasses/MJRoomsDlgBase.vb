' Per-room dialog views share an abstract contract for reporting edits and heat-loss invalidation,
' and the collection folds their answers into single flags by scanning its members.
Namespace PropertyControls.BindingWrapperClasses
Friend MustInherit Class MJRoomDlgViewBase

    Public MustOverride Function HasChanged() As Boolean
    Public MustOverride Function IsHeatlossInvalidated() As Object
    Public MustOverride Sub DoUpdate()

End Class

Friend Class MJRoomsDlgViewCollection
    Inherits List(Of MJRoomDlgViewBase)

    Public Sub New()

    End Sub


    Public ReadOnly Property HasAnyChanged() As Boolean
        Get

            ' Stops at the first view reporting a change; an empty collection yields False.
            For Each dv As MJRoomDlgViewBase In Me
                If dv.HasChanged Then
                    Return True
                End If
            Next

            Return False
        End Get
    End Property

    Public ReadOnly Property IsHeatlossInvalidated() As Boolean
        Get
            ' A member counts only when its Object result compares equal to True.
            For Each item As MJRoomDlgViewBase In Me
                If item.IsHeatlossInvalidated = True Then Return True
            Next
            Return False
        End Get
    End Property

End Class


End Namespace
