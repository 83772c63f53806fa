Imports Belderio.CAD.Document.DrawingEntities

Namespace Belderio.CAD.Document

    ''' <summary>
    ''' A supply of water at one temperature (a mixing point of the heat source): the manifolds fed
    ''' by it, and the temperatures it supplies for heating and for cooling.
    ''' </summary>
    <Serializable()>
    Public Class WaterTemperatureSupply

#Region "Fields"
        Private m_ID As Guid = Guid.NewGuid()
        Private m_Name As String = ""
        Private m_Document As CADDocument
        Private m_IsHeatingEnabled As Boolean = True
        Private m_IsCoolingEnabled As Boolean
#End Region

        ''' <summary>Makes an unnamed supply.</summary>
        Public Sub New()
        End Sub

        ''' <summary>Makes a named supply.</summary>
        Public Sub New(ByVal name As String)
            m_Name = name
        End Sub

#Region "Properties"
        ''' <summary>The identity of the supply.</summary>
        Public ReadOnly Property ID As Guid
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>The supply's name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The document the supply belongs to.</summary>
        Public Property Document As CADDocument
            Get
                Return m_Document
            End Get
            Set(value As CADDocument)
                m_Document = value
            End Set
        End Property

        ''' <summary>Whether the supply provides heating water.</summary>
        Public Property IsHeatingEnabled As Boolean
            Get
                Return m_IsHeatingEnabled
            End Get
            Set(value As Boolean)
                m_IsHeatingEnabled = value
            End Set
        End Property

        ''' <summary>Whether the supply provides cooling water.</summary>
        Public Property IsCoolingEnabled As Boolean
            Get
                Return m_IsCoolingEnabled
            End Get
            Set(value As Boolean)
                m_IsCoolingEnabled = value
            End Set
        End Property

        ''' <summary>The manifolds of the document fed by this supply.</summary>
        Public ReadOnly Property Manifolds As ManifoldCollection
            Get
                Dim result As New ManifoldCollection
                If m_Document Is Nothing Then Return result
                For Each m In m_Document.ManifoldsAll
                    If m.WaterTemperatureSupply Is Me Then result.Add(m)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The circuits of the manifolds fed by this supply.</summary>
        Public ReadOnly Property Circuits As CircuitsCollection
            Get
                Return Manifolds.Circuits
            End Get
        End Property
#End Region

        ''' <summary>The supply's name.</summary>
        Public Overrides Function ToString() As String
            Return m_Name
        End Function

    End Class

End Namespace
