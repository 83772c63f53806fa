Namespace Belderio.Units

    ''' <summary>
    ''' Units of a length; the SI base unit is mm.
    ''' </summary>
    Public NotInheritable Class UnitLength
        Inherits UnitBase(Of UnitLength)

#Region "Constructors"
        Private Sub New(ByVal name As String, ByVal symbol As String, ByVal factor As Double)
            MyBase.New(name, symbol, factor, 0, Dimension.Length)
        End Sub
#End Region

#Region "Units"
        ''' <summary>mm</summary>
        Public Shared ReadOnly Millimeters As New UnitLength("Millimeters", "mm", 0.001)
        ''' <summary>mm</summary>
        Public Shared ReadOnly mm As New UnitLength("mm", "mm", 0.001)
        ''' <summary>cm</summary>
        Public Shared ReadOnly Centimeters As New UnitLength("Centimeters", "cm", 0.01)
        ''' <summary>m</summary>
        Public Shared ReadOnly Meters As New UnitLength("Meters", "m", 1)
        ''' <summary>in</summary>
        Public Shared ReadOnly Inches As New UnitLength("Inches", "in", 0.0254)
        ''' <summary>ft</summary>
        Public Shared ReadOnly Feet As New UnitLength("Feet", "ft", 0.3048)
#End Region

        ''' <summary>
        ''' Zero millimeters.
        ''' </summary>
        Public Shared ReadOnly Property Zero As Measure(Of UnitLength)
            Get
                Return Measure(Of UnitLength).Zero
            End Get
        End Property

#Region "Enum"
        ''' <summary>
        ''' The length unit named by a UnitLengthEnum value.
        ''' </summary>
        Public Shared Function UnitFromEnum(ByVal unit As UnitLengthEnum) As UnitLength
            Select Case unit
                Case UnitLengthEnum.Millimeters : Return Millimeters
                Case UnitLengthEnum.Centimeters : Return Centimeters
                Case UnitLengthEnum.Meters : Return Meters
                Case UnitLengthEnum.Inches : Return Inches
                Case UnitLengthEnum.Feet : Return Feet
                Case Else : Throw New ArgumentOutOfRangeException("unit")
            End Select
        End Function
#End Region

    End Class

    ''' <summary>
    ''' Length units by name, for settings that store a unit (such as a background drawing's unit).
    ''' </summary>
    Public Enum UnitLengthEnum
        ''' <summary>in</summary>
        Inches = 0
        ''' <summary>ft</summary>
        Feet = 1
        ''' <summary>mm</summary>
        Millimeters = 2
        ''' <summary>cm</summary>
        Centimeters = 3
        ''' <summary>m</summary>
        Meters = 4
    End Enum

End Namespace
