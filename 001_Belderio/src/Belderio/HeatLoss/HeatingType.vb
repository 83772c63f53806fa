Namespace Belderio.HeatLoss
    ''' <summary>
    ''' How a room is heated. The shared instances are the only values, so callers may compare them
    ''' with Is or by <see cref="ID"/>.
    ''' </summary>
    Public Class HeatingType

#Region "Fields"
        Private m_ID As String
        Private m_Name As String
        Private m_ShortName As String
#End Region

#Region "Shared values"
        ''' <summary>Radiant panel heating.</summary>
        Public Shared ReadOnly Radiant As New HeatingType("RADIANT", "Radiant", "RAD")
        ''' <summary>Forced air heating.</summary>
        Public Shared ReadOnly ForcedAir As New HeatingType("FORCEDAIR", "Forced Air", "FA")
        ''' <summary>Baseboard heating.</summary>
        Public Shared ReadOnly Baseboard As New HeatingType("BASEBOARD", "Baseboard", "BB")
        ''' <summary>Fan coil heating.</summary>
        Public Shared ReadOnly FanCoil As New HeatingType("FANCOIL", "Fan Coil", "FC")
        ''' <summary>Any other heating.</summary>
        Public Shared ReadOnly Other As New HeatingType("OTHER", "Other", "OTH")
        ''' <summary>Not heated.</summary>
        Public Shared ReadOnly NotHeated As New HeatingType("NOTHEATED", "Not Heated", "NH")
#End Region

        Private Sub New(id As String, name As String, shortName As String)
            m_ID = id
            m_Name = name
            m_ShortName = shortName
        End Sub

        ''' <summary>Key that identifies the type.</summary>
        Public ReadOnly Property ID As String
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>Display name.</summary>
        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>Short name for narrow columns.</summary>
        Public ReadOnly Property ShortName As String
            Get
                Return m_ShortName
            End Get
        End Property

        ''' <summary>Every heating type a room can have.</summary>
        Public Shared ReadOnly Property HeatingTypeList As HeatingTypeCollection
            Get
                Return New HeatingTypeCollection From {Radiant, ForcedAir, Baseboard, FanCoil, Other, NotHeated}
            End Get
        End Property

        ''' <summary>Primary heating where only radiant is offered.</summary>
        Public Shared ReadOnly Property HeatingTypeListRadiantOnly As HeatingTypeCollection
            Get
                Return New HeatingTypeCollection From {Radiant}
            End Get
        End Property

        ''' <summary>Heating types that can supplement the primary heating.</summary>
        Public Shared ReadOnly Property SupplementalHeatingList As HeatingTypeCollection
            Get
                Return New HeatingTypeCollection From {ForcedAir, Baseboard, FanCoil, Other}
            End Get
        End Property

        ''' <summary>The type with this ID, or Nothing.</summary>
        Public Shared Function FromID(id As String) As HeatingType
            Return HeatingTypeList.Item(id)
        End Function

        Public Overrides Function ToString() As String
            Return m_Name
        End Function

        ''' <summary>Two heating types are the same when their IDs match; Nothing equals only Nothing.</summary>
        Public Shared Operator =(a As HeatingType, b As HeatingType) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return String.Equals(a.ID, b.ID, StringComparison.OrdinalIgnoreCase)
        End Operator

        ''' <summary>Not the same heating type (see =).</summary>
        Public Shared Operator <>(a As HeatingType, b As HeatingType) As Boolean
            Return Not a = b
        End Operator
    End Class

    ''' <summary>
    ''' A list of heating types.
    ''' </summary>
    Public Class HeatingTypeCollection
        Inherits System.Collections.ObjectModel.Collection(Of HeatingType)

        ''' <summary>The type with this ID, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(id As String) As HeatingType
            Get
                For Each t In Me
                    If String.Equals(t.ID, id, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>A new list holding the same types.</summary>
        Public Function Clone() As HeatingTypeCollection
            Dim c As New HeatingTypeCollection
            For Each t In Me
                c.Add(t)
            Next
            Return c
        End Function
    End Class
End Namespace
