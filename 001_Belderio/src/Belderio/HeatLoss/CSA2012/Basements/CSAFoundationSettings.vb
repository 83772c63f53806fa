Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.HeatLoss.CSA2012.Basements
    ''' <summary>
    ''' Insulation of a basement or slab foundation: the R values the below grade losses use.
    ''' </summary>
    Public Class CSAFoundationSettings
        Implements IObjectState

#Region "Fields"
        Private m_Description As String = ""
        Private m_WallInsulation As Measure(Of UnitRValue) = 0.0 * UnitRValue.RSI
        Private m_FloorInsulation As Measure(Of UnitRValue) = 0.0 * UnitRValue.RSI
        Private m_EdgeInsulation As Measure(Of UnitRValue) = 0.0 * UnitRValue.RSI
        Private m_InsulationDepth As Measure(Of UnitLength)
#End Region

        ''' <summary>Description of the foundation.</summary>
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(value As String)
                m_Description = value
            End Set
        End Property

        ''' <summary>Insulation added to the basement wall.</summary>
        Public Property WallInsulation As Measure(Of UnitRValue)
            Get
                Return m_WallInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_WallInsulation = value
            End Set
        End Property

        ''' <summary>Insulation below the floor slab.</summary>
        Public Property FloorInsulation As Measure(Of UnitRValue)
            Get
                Return m_FloorInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_FloorInsulation = value
            End Set
        End Property

        ''' <summary>Insulation along the slab edge (perimeter).</summary>
        Public Property EdgeInsulation As Measure(Of UnitRValue)
            Get
                Return m_EdgeInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_EdgeInsulation = value
            End Set
        End Property

        ''' <summary>How far below grade the wall insulation runs; Nothing for the full depth.</summary>
        Public Property InsulationDepth As Measure(Of UnitLength)
            Get
                Return m_InsulationDepth
            End Get
            Set(value As Measure(Of UnitLength))
                m_InsulationDepth = value
            End Set
        End Property

        ''' <summary>True where the two describe the same insulation (both Nothing counts as equal).</summary>
        Public Shared Function AreSettingsEqual(a As CSAFoundationSettings, b As CSAFoundationSettings) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return Math.Abs(SI.Rsi(a.m_WallInsulation) - SI.Rsi(b.m_WallInsulation)) < 0.000001 AndAlso
                Math.Abs(SI.Rsi(a.m_FloorInsulation) - SI.Rsi(b.m_FloorInsulation)) < 0.000001 AndAlso
                Math.Abs(SI.Rsi(a.m_EdgeInsulation) - SI.Rsi(b.m_EdgeInsulation)) < 0.000001 AndAlso
                (a.m_InsulationDepth Is Nothing) = (b.m_InsulationDepth Is Nothing) AndAlso Math.Abs(SI.M(a.m_InsulationDepth) - SI.M(b.m_InsulationDepth)) < 0.000001
        End Function

        ''' <summary>The settings as stored values (R values in RSI).</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim st As New Storage
            st.WriteValue("Description", m_Description)
            st.WriteValue("WallInsulation", SI.Rsi(m_WallInsulation))
            st.WriteValue("FloorInsulation", SI.Rsi(m_FloorInsulation))
            st.WriteValue("EdgeInsulation", SI.Rsi(m_EdgeInsulation))
            st.WriteValue("InsulationDepth", If(m_InsulationDepth Is Nothing, -1.0, SI.M(m_InsulationDepth)))
            Return st
        End Function

        ''' <summary>Takes the settings from stored values; a missing value reads as none.</summary>
        Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
            m_Description = storage.ReadString("Description", "")
            m_WallInsulation = storage.ReadDouble("WallInsulation", 0) * UnitRValue.RSI
            m_FloorInsulation = storage.ReadDouble("FloorInsulation", 0) * UnitRValue.RSI
            m_EdgeInsulation = storage.ReadDouble("EdgeInsulation", 0) * UnitRValue.RSI
            Dim depth = storage.ReadDouble("InsulationDepth", -1)
            m_InsulationDepth = If(depth < 0, Nothing, depth * UnitLength.Meters)
        End Sub

        ''' <summary>A copy of the settings.</summary>
        Public Function Clone() As CSAFoundationSettings
            Return DirectCast(MemberwiseClone(), CSAFoundationSettings)
        End Function
    End Class
End Namespace

Namespace Belderio.HeatLoss.CSA2012.Basements
    ''' <summary>Insulation of a basement foundation.</summary>
    Public Class CSABasementSettings
        Inherits CSAFoundationSettings
    End Class

    ''' <summary>Insulation of a slab on grade foundation.</summary>
    Public Class CSASlabSettings
        Inherits CSAFoundationSettings
    End Class
End Namespace
