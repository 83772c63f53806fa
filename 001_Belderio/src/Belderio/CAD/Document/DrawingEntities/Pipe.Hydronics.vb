Imports System.Collections.ObjectModel
Imports Belderio.Radiant
Imports Belderio.Radiant.SupplyReturn
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' The sizing and head loss values the supply and return calculations keep on a pipe, and the
    ' fittings placed along it.
    Partial Public Class Pipe

        Private m_PipeHeadloss As Measure(Of UnitPressure) = UnitPressure.Zero
        Private m_FittingHeadloss As Measure(Of UnitPressure) = UnitPressure.Zero
        Private m_PipeSizeLabel As String = ""
        Private m_InlineFittings As New Collection(Of InlineFitting)
        <NonSerialized()> Private m_NominalSize As NominalPipeSize
        <NonSerialized()> Private m_FittingHeadlossData As ConnectionHeadlossDataCollection

        ''' <summary>The pressure lost along the pipe's tube at its flow.</summary>
        Public Property PipeHeadloss As Measure(Of UnitPressure)
            Get
                Return m_PipeHeadloss
            End Get
            Set(value As Measure(Of UnitPressure))
                m_PipeHeadloss = value
            End Set
        End Property

        ''' <summary>The pressure lost through the fittings at the pipe's ends.</summary>
        Public Property FittingHeadloss As Measure(Of UnitPressure)
            Get
                Return m_FittingHeadloss
            End Get
            Set(value As Measure(Of UnitPressure))
                m_FittingHeadloss = value
            End Set
        End Property

        ''' <summary>The head loss data of each fitting connection the pipe enters (not saved; refilled by each refresh).</summary>
        Public ReadOnly Property FittingHeadlossData As ConnectionHeadlossDataCollection
            Get
                If m_FittingHeadlossData Is Nothing Then m_FittingHeadlossData = New ConnectionHeadlossDataCollection
                Return m_FittingHeadlossData
            End Get
        End Property

        ''' <summary>The nominal size of the pipe's tube, as last sized (not saved).</summary>
        Public Property NominalSize As NominalPipeSize
            Get
                Return m_NominalSize
            End Get
            Set(value As NominalPipeSize)
                m_NominalSize = value
            End Set
        End Property

        ''' <summary>The size and length text shown on the pipe, e.g. "3/4(12 ft)".</summary>
        Public Property PipeSizeLabel As String
            Get
                Return m_PipeSizeLabel
            End Get
            Set(value As String)
                m_PipeSizeLabel = value
            End Set
        End Property

        ''' <summary>The fittings placed along the pipe (ball valves ...).</summary>
        Public ReadOnly Property InlineFittings As Collection(Of InlineFitting)
            Get
                Return m_InlineFittings
            End Get
        End Property

    End Class

    ''' <summary>A fitting placed along a pipe, such as a ball valve.</summary>
    <Serializable()>
    Public Class InlineFitting

        Private m_ID As Guid = Guid.NewGuid()
        Private m_Name As String = ""
        Private m_FittingType As String = ""

        ''' <summary>Makes a fitting of the given type (e.g. "BALLVAVLE").</summary>
        Public Sub New(ByVal fittingType As String)
            m_FittingType = fittingType
        End Sub

        ''' <summary>The identity of the fitting.</summary>
        Public ReadOnly Property ID As Guid
            Get
                Return m_ID
            End Get
        End Property

        ''' <summary>The fitting's name.</summary>
        Public Property Name As String
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>The kind of fitting, as the materials list knows it (e.g. "BALLVAVLE").</summary>
        Public Property FittingType As String
            Get
                Return m_FittingType
            End Get
            Set(value As String)
                m_FittingType = value
            End Set
        End Property

    End Class

End Namespace
