' Reduces a list of water temperatures to at most maxNumTemps values, picked from the hottest
' down. GroupTemperatures copies and sorts the input, then repeatedly takes the current maximum
' and drops every value within the spread below it. GetMinimum and GetMaximum are linear scans
' that return Nothing for an empty list.
Imports Belderio.Units

Public Class WaterTemperatureGrouping

    Public Shared Function GroupTemperatures(temperatures As IList(Of Measure(Of UnitTemperature)), maxNumTemps As Integer, defaultTempSpread As Measure(Of UnitTemperatureDiff)) As TemperatureCollection

        Dim minTemp As Measure(Of UnitTemperature) = GetMinimum(temperatures)
        Dim tmpMaxTemp As Measure(Of UnitTemperature) = GetMaximum(temperatures)

        Dim tmpTemps As New List(Of Measure(Of UnitTemperature))
        For Each tmp In temperatures
            tmpTemps.Add(tmp)
        Next

        Dim retval As New TemperatureCollection

        'sort the temps
        tmpTemps.Sort()

        Dim tempSpread As Measure(Of UnitTemperatureDiff) = tmpMaxTemp - minTemp

        ' A range narrower than the spread, or a limit of one, collapses everything into one group
        ' at the hottest temperature.
        If tempSpread < defaultTempSpread Or maxNumTemps = 1 Then
            retval.Add(tmpMaxTemp)
            Return retval
        End If

        retval.Add(tmpMaxTemp)
        While retval.Count < maxNumTemps

            Dim maxTempBounder As Measure(Of UnitTemperature) = tmpMaxTemp - defaultTempSpread

            ' The sorted list trims from its end the current maximum and every value strictly
            ' above the bound; 40, 50, 55, 60 with spread 10 drops 60 and 55, keeping 50 as the
            ' next pick.
            While tmpTemps.Count <> 0
                If tmpTemps(tmpTemps.Count - 1) > maxTempBounder Then
                    tmpTemps.RemoveAt(tmpTemps.Count - 1)
                Else
                    Exit While
                End If
            End While

            tmpMaxTemp = GetMaximum(tmpTemps)
            ' Nothing means every value was consumed, so fewer than maxNumTemps values can be
            ' returned.
            If tmpMaxTemp Is Nothing Then Return retval

            retval.Add(tmpMaxTemp)
        End While


        Return retval
    End Function


    Private Shared Function GetMinimum(temps As IList(Of Measure(Of UnitTemperature))) As Measure(Of UnitTemperature)
        Dim retval As Measure(Of UnitTemperature) = Nothing
        For Each tmp In temps
            If retval Is Nothing Then
                retval = tmp
            ElseIf retval > tmp Then
                retval = tmp
            End If
        Next
        Return retval
    End Function

    Private Shared Function GetMaximum(temps As IList(Of Measure(Of UnitTemperature))) As Measure(Of UnitTemperature)
        Dim retval As Measure(Of UnitTemperature) = Nothing
        For Each tmp In temps
            If retval Is Nothing Then
                retval = tmp
            ElseIf retval < tmp Then
                retval = tmp
            End If
        Next
        Return retval
    End Function

End Class
