Imports Belderio.CAD.Geometry
Imports Belderio.Units

Namespace Belderio.CAD.Document.DrawingEntities

    ' A room's radiant settings: how its panel's back losses are set in heating and cooling, whether
    ' the heat loss models count them, how its supplemental heat is set, and the area its circuits
    ' may be laid in.
    Partial Public Class Room

#Region "Fields"
        Private m_BacklossMode As BackLossMode = BackLossMode.Auto
        Private m_Cooling_BacklossMode As BackLossMode = BackLossMode.Auto
        Private m_Cooling_BacklossPercent As Double
        Private m_IncludeBacklosses As Boolean = True
        Private m_IsAutoSupplemental As Boolean = True
        Private m_UserSupplementalHeat As Measure(Of UnitPower) = UnitPower.Zero
#End Region

#Region "Back losses"
        ''' <summary>How the back loss of the room's panel is set when heating.</summary>
        Public Property BacklossMode As BackLossMode
            Get
                Return m_BacklossMode
            End Get
            Set(value As BackLossMode)
                m_BacklossMode = value
            End Set
        End Property

        ''' <summary>How the back gain of the room's panel is set when cooling.</summary>
        Public Property Cooling_BacklossMode As BackLossMode
            Get
                Return m_Cooling_BacklossMode
            End Get
            Set(value As BackLossMode)
                m_Cooling_BacklossMode = value
            End Set
        End Property

        ''' <summary>The back gain when cooling as a percentage of the panel's output, when set by hand.</summary>
        Public Property Cooling_BacklossPercent As Double
            Get
                Return m_Cooling_BacklossPercent
            End Get
            Set(value As Double)
                m_Cooling_BacklossPercent = value
            End Set
        End Property

        ''' <summary>Whether the heat loss counts the floor under the panel as losing heat (else as a partition).</summary>
        Public Property IncludeBacklosses As Boolean
            Get
                Return m_IncludeBacklosses
            End Get
            Set(value As Boolean)
                m_IncludeBacklosses = value
            End Set
        End Property

        ''' <summary>The cooling the water gives the room: the panel's cooling output plus its back gain.</summary>
        Public ReadOnly Property Cooling_TotalRadiantLoad As Measure(Of UnitPower)
            Get
                Return FloorRadiantPanel.Cooling_ActualOutput + FloorRadiantPanel.Cooling_TotalBackloss
            End Get
        End Property
#End Region

#Region "Supplemental heat"
        ''' <summary>Whether the supplemental heat is worked out (True) or typed in (UserSupplementalHeat).</summary>
        Public Property IsAutoSupplemental As Boolean
            Get
                Return m_IsAutoSupplemental
            End Get
            Set(value As Boolean)
                m_IsAutoSupplemental = value
            End Set
        End Property

        ''' <summary>The supplemental heat typed in.</summary>
        Public Property UserSupplementalHeat As Measure(Of UnitPower)
            Get
                Return m_UserSupplementalHeat
            End Get
            Set(value As Measure(Of UnitPower))
                m_UserSupplementalHeat = If(value, UnitPower.Zero)
            End Set
        End Property
#End Region

#Region "Circuits"
        ''' <summary>
        ''' The area the room's circuits may be laid in: its outline with the outlines of the room
        ''' objects standing on its floor as holes (world coordinates).
        ''' </summary>
        Public ReadOnly Property LoopArea As GeneralPolygon
            Get
                Return New GeneralPolygon(Polygon, FloorRadiantPanel.GetCoveredAreas())
            End Get
        End Property

        ''' <summary>Drops the room's quick design manifold when it is no longer one of the document's.</summary>
        Public Sub ResetManifold()
            If m_QuickDesignManifold Is Nothing OrElse Document Is Nothing Then Return
            If Not Document.ManifoldsAll.Contains(m_QuickDesignManifold) AndAlso Not Document.QuickDesignSettings.Manifolds.Contains(m_QuickDesignManifold) Then m_QuickDesignManifold = Nothing
        End Sub
#End Region

    End Class

End Namespace
