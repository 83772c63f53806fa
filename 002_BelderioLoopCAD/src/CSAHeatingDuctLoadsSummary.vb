Imports Belderio.HeatLoss.CSA2012
Imports Belderio.Units

''' <summary>
''' One duct loads row: a room, where its ducts run, their insulation, and the heat the ducts lose
''' and gain there. It reads the room when a property is read.
''' </summary>
Public Class CSAHeatingDuctLoadsSummary

    Private m_Room As Room
    Private m_HeatTemplate As MeasureInputTemplate(Of UnitPower) = LoopCADAddOnBase.MeasureInputTemplates.HeatLossTemplate
    Private m_InsulationTemplate As MeasureInputTemplate(Of UnitRValue) = LoopCADAddOnBase.MeasureInputTemplates.InsulationInputTemplate

    ''' <summary>The row of room.</summary>
    Public Sub New(ByVal room As Room)
        m_Room = room
    End Sub

    ''' <summary>The room's name.</summary>
    Public ReadOnly Property Name As String
        Get
            Return m_Room.Name
        End Get
    End Property

    ''' <summary>Where the room's ducts run, as described to the user.</summary>
    Public ReadOnly Property Location As String
        Get
            Return EnumHelper.EnumHelper.GetDescription(m_Room.DuctLocation)
        End Get
    End Property

    ''' <summary>The R value of the ducts' insulation; empty when none is given.</summary>
    Public ReadOnly Property Insulation As String
        Get
            Return If(m_Room.DuctInsulation Is Nothing, String.Empty, m_InsulationTemplate.ValueText(m_Room.DuctInsulation))
        End Get
    End Property

    ''' <summary>The heat the ducts lose.</summary>
    Public ReadOnly Property HeatLoss As String
        Get
            Return DuctLoadText(m_Room.HeatLoss)
        End Get
    End Property

    ''' <summary>The heat the ducts gain.</summary>
    Public ReadOnly Property HeatGain As String
        Get
            Return DuctLoadText(m_Room.HeatGain)
        End Get
    End Property

    Private Function DuctLoadText(ByVal load As CSALoad) As String
        If load Is Nothing OrElse load.DuctLoad Is Nothing Then Return String.Empty
        Return m_HeatTemplate.ValueText(load.DuctLoad)
    End Function

End Class
