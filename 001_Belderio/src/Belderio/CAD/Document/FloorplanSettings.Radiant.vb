Imports Belderio.Units

Namespace Belderio.CAD.Document

    ' A floorplan's radiant settings: how its panels' back losses are set, and whether the split of
    ' its circuits into pieces per area and the tubing areas worked out from them still match the
    ' drawing (not saved: worked out again after opening).
    Partial Public Class FloorplanSettings

#Region "Fields"
        Private m_BacklossMode As BackLossMode = BackLossMode.Auto
        Private m_BacklossPercent As Double
        <NonSerialized()> Private m_IsCircuitSegmentsValid As Boolean
        <NonSerialized()> Private m_IsCircuitAreasValid As Boolean
#End Region

#Region "Back losses"
        ''' <summary>How the back losses of the level's radiant panels are set.</summary>
        Public Property BacklossMode As BackLossMode
            Get
                Return m_BacklossMode
            End Get
            Set(value As BackLossMode)
                m_BacklossMode = value
            End Set
        End Property

        ''' <summary>The back loss as a percentage of a panel's output, when set by hand.</summary>
        Public Property BacklossPercent As Double
            Get
                Return m_BacklossPercent
            End Get
            Set(value As Double)
                m_BacklossPercent = value
            End Set
        End Property
#End Region

#Region "Validity of worked-out values"
        ''' <summary>True while the circuits' split into pieces per area matches their paths.</summary>
        Public Property IsCircuitSegmentsValid As Boolean
            Get
                Return m_IsCircuitSegmentsValid
            End Get
            Set(value As Boolean)
                m_IsCircuitSegmentsValid = value
            End Set
        End Property

        ''' <summary>True while the tubing areas match the circuits' pieces.</summary>
        Public Property IsCircuitAreasValid As Boolean
            Get
                Return m_IsCircuitAreasValid
            End Get
            Set(value As Boolean)
                m_IsCircuitAreasValid = value
            End Set
        End Property

        ''' <summary>Marks the circuits' pieces out of date, and with them the tubing areas made from them.</summary>
        Public Sub InvalidateCircuitSegments()
            m_IsCircuitSegmentsValid = False
            m_IsCircuitAreasValid = False
        End Sub

        ''' <summary>Marks the tubing areas out of date.</summary>
        Public Sub InvalidateCircuitAreas()
            m_IsCircuitAreasValid = False
        End Sub
#End Region

        ''' <summary>A copy of these settings (with its own plumbing settings), with the worked-out values marked out of date.</summary>
        Public Function Clone() As FloorplanSettings
            Dim c = DirectCast(MemberwiseClone(), FloorplanSettings)
            c.m_PlumbingSettings = PlumbingSettings.Clone()
            c.InvalidateCircuitSegments()
            Return c
        End Function

    End Class

    ' The default radiant panel of a floorplan's level.
    Partial Public Class FloorplanDrawing

        ''' <summary>The project's default radiant panel for this level's kind (see RadiantDesignDefaults.GetDefaultPanel).</summary>
        Public ReadOnly Property DefaultRadiantPanel As Radiant.RadiantPanel
            Get
                If Document Is Nothing Then Return Nothing
                Return Document.RadiantDesignDefaults.GetDefaultPanel(StructureType)
            End Get
        End Property

    End Class

End Namespace
