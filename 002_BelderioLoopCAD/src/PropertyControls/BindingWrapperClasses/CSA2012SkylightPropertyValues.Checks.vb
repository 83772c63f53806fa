' The checks the CSA 2012 skylight view makes on its tab: whether any value was edited and whether
' a value the heat loss depends on was.
Namespace PropertyControls.BindingWrapperClasses

    Partial Class CSA2012SkylightPropertyValues

        Partial Class RoomTabProperties

            ''' <summary>True when any value of the tab was edited.</summary>
            Public Function HasChanged() As Boolean
                Return AllChanged()
            End Function

            ''' <summary>True when a value the heat loss depends on was edited.</summary>
            Public Function IsHeatlossInvalidated() As Boolean
                Return AffectingHLChanged()
            End Function

        End Class

    End Class

End Namespace
