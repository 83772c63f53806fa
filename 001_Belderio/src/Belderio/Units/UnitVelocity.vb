' Defines the velocity units as fixed shared instances whose factor is the size of one unit in
' m/s; the private constructor keeps the set closed.
Namespace Belderio.Units

    ''' <summary>
    ''' Units of a velocity; the SI base unit is m/s.
    ''' </summary>
    Public NotInheritable Class UnitVelocity
        Inherits UnitBase(Of UnitVelocity)

#Region "Constructors"
        ''' <summary>
        ''' The factor is metres per second in one unit: ft/min passes 0.3048 / 60 = 0.00508, so 200
        ''' ft/min is 1.016 m/s.
        ''' </summary>
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.Velocity)
        End Sub
#End Region

#Region "Units"
        ''' <summary>m/s</summary>
        Public Shared ReadOnly Meters_per_second As New UnitVelocity("Meters_per_second", "m/s", 1)
        ''' <summary>ft/s</summary>
        Public Shared ReadOnly Feet_Per_Second As New UnitVelocity("Feet_Per_Second", "ft/s", 0.3048)
        ''' <summary>ft/min</summary>
        Public Shared ReadOnly Feet_Per_Min As New UnitVelocity("Feet_Per_Min", "ft/min", 0.3048 / 60.0)
#End Region

        ''' <summary>
        ''' Zero meters_per_second.
        ''' </summary>
        Public Shared ReadOnly Property Zero As Measure(Of UnitVelocity)
            Get
                ' Hands out the generic zero measure of this unit type rather than building one
                ' here.
                Return Measure(Of UnitVelocity).Zero
            End Get
        End Property

    End Class

End Namespace
