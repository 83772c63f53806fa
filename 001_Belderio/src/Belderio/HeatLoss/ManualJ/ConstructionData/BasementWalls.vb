Namespace Belderio.HeatLoss.ManualJ.ConstructionData.Assemblies.BasementWalls
    ''' <summary>
    ''' Below-grade wall assemblies (Manual J construction 15): a basement wall construction
    ''' carries the construction number whose insulation band holds its R value.
    ''' </summary>
    Public NotInheritable Class BasementWalls
        Private Sub New()
        End Sub

        ''' <summary>Upper R value (h·ft²·°F/Btu) of the bands 15A (bare), 15B, 15C; above the last is 15D.</summary>
        Private Shared ReadOnly s_BandLimits As Double() = {3.0, 8.0, 13.0}

        ''' <summary>The construction 15 number of a below-grade wall of R value <paramref name="r"/>.</summary>
        Public Shared Function MJCodeFor(r As Double) As String
            Dim i = 0
            While i < s_BandLimits.Length AndAlso r >= s_BandLimits(i)
                i += 1
            End While
            Return "15" & ChrW(AscW("A"c) + i)
        End Function

        ''' <summary>
        ''' Gives a below-grade wall construction without a construction 15 number the one of its
        ''' R value; any other construction, and one already numbered, is left as it is.
        ''' </summary>
        Public Shared Sub Validate(construction As IBuildingConstruction)
            Dim wall = TryCast(construction, JWallBelowGradeConstruction)
            If wall Is Nothing OrElse wall.Rv Is Nothing Then Return
            If Not String.IsNullOrEmpty(wall.MJCode) AndAlso wall.MJCode.StartsWith("15") Then Return
            wall.MJCode = MJCodeFor(wall.Rv.ConvertTo(Units.UnitRValue.R))
        End Sub
    End Class
End Namespace
