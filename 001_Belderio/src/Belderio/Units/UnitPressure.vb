Namespace Belderio.Units

    ''' <summary>
    ''' Units of a pressure; the SI base unit is Pa (kPa = 1000 Pa).
    ''' </summary>
    Public NotInheritable Class UnitPressure
        Inherits UnitBase(Of UnitPressure)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.Pressure)
        End Sub
#End Region

#Region "Units"
        ''' <summary>kPa</summary>
        Public Shared ReadOnly kPa As New UnitPressure("kPa", "kPa", 1000)
        ''' <summary>psi</summary>
        Public Shared ReadOnly Psi As New UnitPressure("Psi", "psi", 6894.757293168)
        ''' <summary>ft hd</summary>
        Public Shared ReadOnly Ft_Water As New UnitPressure("Ft_Water", "ft hd", 2989.06692)
        ''' <summary>in. w.c.</summary>
        Public Shared ReadOnly IWC As New UnitPressure("IWC", "in. w.c.", 249.08891)
#End Region

        ''' <summary>
        ''' Zero pa.
        ''' </summary>
        Public Shared ReadOnly Property Zero As Measure(Of UnitPressure)
            Get
                Return Measure(Of UnitPressure).Zero
            End Get
        End Property

    End Class

End Namespace
