Namespace Belderio.CAD.Geometry2

    ''' <summary>A plane angle. It is held in radians; multiply a number by OneDegree to make one from degrees.</summary>
    <Serializable()>
    Public Structure Angle

#Region "Fields"
        Private ReadOnly m_Radians As Double
#End Region

#Region "Constructors"
        ''' <summary>An angle of the given radians.</summary>
        Public Sub New(ByVal radians As Double)
            m_Radians = radians
        End Sub
#End Region

#Region "Properties"
        ''' <summary>No turn.</summary>
        Public Shared ReadOnly Property Zero As Angle
            Get
                Return New Angle(0)
            End Get
        End Property

        ''' <summary>One degree (pi / 180 radians).</summary>
        Public Shared ReadOnly Property OneDegree As Angle
            Get
                Return New Angle(Math.PI / 180.0)
            End Get
        End Property

        ''' <summary>The angle in radians.</summary>
        Public ReadOnly Property AsRadians As Double
            Get
                Return m_Radians
            End Get
        End Property

#End Region

#Region "Operators"
        ''' <summary>The sum of two angles.</summary>
        Public Shared Operator +(ByVal a As Angle, ByVal b As Angle) As Angle
            Return New Angle(a.m_Radians + b.m_Radians)
        End Operator

        ''' <summary>The difference of two angles.</summary>
        Public Shared Operator -(ByVal a As Angle, ByVal b As Angle) As Angle
            Return New Angle(a.m_Radians - b.m_Radians)
        End Operator

        ''' <summary>The angle turned the other way.</summary>
        Public Shared Operator -(ByVal a As Angle) As Angle
            Return New Angle(-a.m_Radians)
        End Operator

        ''' <summary>An angle times a number.</summary>
        Public Shared Operator *(ByVal k As Double, ByVal a As Angle) As Angle
            Return New Angle(k * a.m_Radians)
        End Operator

        ''' <summary>An angle times a number.</summary>
        Public Shared Operator *(ByVal a As Angle, ByVal k As Double) As Angle
            Return New Angle(k * a.m_Radians)
        End Operator

        ''' <summary>An angle divided by a number.</summary>
        Public Shared Operator /(ByVal a As Angle, ByVal k As Double) As Angle
            Return New Angle(a.m_Radians / k)
        End Operator

        ''' <summary>True when the two angles are the same.</summary>
        Public Shared Operator =(ByVal a As Angle, ByVal b As Angle) As Boolean
            Return a.m_Radians = b.m_Radians
        End Operator

        ''' <summary>True when the two angles differ.</summary>
        Public Shared Operator <>(ByVal a As Angle, ByVal b As Angle) As Boolean
            Return a.m_Radians <> b.m_Radians
        End Operator
#End Region

        ''' <summary>The angle in degrees, as text.</summary>
        Public Overrides Function ToString() As String
            Return (m_Radians * 180.0 / Math.PI).ToString("0.##") & "°"
        End Function

    End Structure

End Namespace
