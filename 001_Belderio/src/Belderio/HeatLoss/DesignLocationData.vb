Imports System.Globalization
Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' Reads the design locations shipped with the code (the Locations text of
    ''' DesignLocationData.resx: one comma separated line a location, temperatures in °F, altitude
    ''' in feet) and hands out each source's list.
    ''' </summary>
    Public NotInheritable Class DesignLocationData
        Private Shared s_All As List(Of DesignLocation)
        Private Shared ReadOnly s_Lock As New Object

        Private Sub New()
        End Sub

        ''' <summary>The locations of one source, in file order; each call gives a new list holding copies.</summary>
        Public Shared Function Locations(source As String) As DesignLocationCollection
            Dim result As New DesignLocationCollection
            For Each l In All()
                If l.Source = source Then result.Add(l.Clone)
            Next
            Return result
        End Function

        Private Shared Function All() As List(Of DesignLocation)
            SyncLock s_Lock
                If s_All Is Nothing Then s_All = Parse(ResourceText("Locations"))
                Return s_All
            End SyncLock
        End Function

        ''' <summary>A text of DesignLocationData.resx.</summary>
        Friend Shared Function ResourceText(name As String) As String
            ' The build names the resource after the .resx file, with or without the namespace,
            ' so it is looked up by its ending.
            Dim asm = GetType(DesignLocationData).Assembly
            Dim resName = asm.GetManifestResourceNames().First(Function(n) n.EndsWith("DesignLocationData.resources", StringComparison.Ordinal))
            Dim rm As New Resources.ResourceManager(resName.Substring(0, resName.Length - ".resources".Length), asm)
            Return rm.GetString(name, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Parses location lines: Source, ID, Name, ProvState, Latitude, Altitude (ft), heating,
        ''' cooling and wet bulb design temperatures (°F), daily range (L, M or H), mean soil
        ''' temperature (°F), summer daily range (°F), May mean air temperature (°F), permafrost (0 or 1).
        ''' Blank lines and lines starting with # are skipped; an empty optional field stays Nothing.
        ''' </summary>
        Public Shared Function Parse(text As String) As List(Of DesignLocation)
            Dim result As New List(Of DesignLocation)
            Dim lineNo As Integer = 0
            For Each raw In text.Split({vbCrLf, vbLf}, StringSplitOptions.None)
                lineNo += 1
                Dim line = raw.Trim
                If line.Length = 0 OrElse line.StartsWith("#") Then Continue For
                Dim f = line.Split(","c)
                If f.Length <> 14 Then Throw New FormatException("Design location line " & lineNo & " has " & f.Length & " fields, 14 expected.")
                Dim l As New DesignLocation With {
                    .Source = f(0).Trim, .ID = f(1).Trim, .Name = f(2).Trim, .ProvState = f(3).Trim,
                    .Latitude = Number(f(4), lineNo),
                    .Altitude = OptionalLength(f(5), lineNo),
                    .OutdoorHeatingDesignTemp = Number(f(6), lineNo) * UnitTemperature.Fahernheit,
                    .OutdoorCoolingDesignTemp = OptionalTemp(f(7), lineNo),
                    .WetBulb = OptionalTemp(f(8), lineNo),
                    .MJDailyRange = Range(f(9), lineNo),
                    .MeanSoilTemp = Number(f(10), lineNo) * UnitTemperature.Fahernheit,
                    .AvgAirTempMay = OptionalTemp(f(12), lineNo),
                    .Permafrost = f(13).Trim = "1"}
                If f(11).Trim.Length > 0 Then l.Strange = Number(f(11), lineNo) * UnitTemperatureDiff.Fahernheit
                result.Add(l)
            Next
            Return result
        End Function

        Private Shared Function Number(s As String, lineNo As Integer) As Double
            Dim v As Double
            If Not Double.TryParse(s.Trim, NumberStyles.Float, CultureInfo.InvariantCulture, v) Then
                Throw New FormatException("Design location line " & lineNo & ": '" & s & "' is not a number.")
            End If
            Return v
        End Function

        Private Shared Function OptionalLength(s As String, lineNo As Integer) As Measure(Of UnitLength)
            If s.Trim.Length = 0 Then Return Nothing
            Return Number(s, lineNo) * UnitLength.Feet
        End Function

        Private Shared Function OptionalTemp(s As String, lineNo As Integer) As Measure(Of UnitTemperature)
            If s.Trim.Length = 0 Then Return Nothing
            Return Number(s, lineNo) * UnitTemperature.Fahernheit
        End Function

        Private Shared Function Range(s As String, lineNo As Integer) As ManualJ.DailyRange
            Select Case s.Trim.ToUpperInvariant
                Case "L" : Return ManualJ.DailyRange.Low
                Case "M" : Return ManualJ.DailyRange.Medium
                Case "H" : Return ManualJ.DailyRange.High
            End Select
            Throw New FormatException("Design location line " & lineNo & ": daily range '" & s & "' is not L, M or H.")
        End Function
    End Class
End Namespace
