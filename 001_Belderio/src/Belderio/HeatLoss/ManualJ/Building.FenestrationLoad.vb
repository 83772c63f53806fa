Namespace Belderio.HeatLoss.ManualJ

    Partial Public Class JRoomCollection

        ''' <summary>The load through the rooms' glass: their windows' and skylights' loads summed.</summary>
        Public Function FenestrationLoad() As JLoadResult
            Dim result As New JLoadResult
            For Each w In AllWindows
                result = result.Add(w.Load)
            Next
            For Each s In AllSkylights
                result = result.Add(s.Load)
            Next
            Return result
        End Function

    End Class

End Namespace
