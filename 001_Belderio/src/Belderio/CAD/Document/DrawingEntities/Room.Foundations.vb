Imports Belderio.Units
Imports CSA = Belderio.HeatLoss.CSA
Imports CSABasements = Belderio.HeatLoss.CSA2012.Basements

Namespace Belderio.CAD.Document.DrawingEntities

    ' A room's foundation: how deep its walls go below grade, the basement or slab it sits on and
    ' the insulation of its slab, each of its own or else the document's default.
    Partial Public Class Room

#Region "Fields"
        Private m_Basement As CSA.CSABasement
        Private m_Slab As CSA.CSASlab
        Private m_CSABasementFoundation As CSABasements.CSABasementSettings
        Private m_CSASlabFoundation As CSABasements.CSASlabSettings
        Private m_JSlabInsulation As Measure(Of UnitRValue)
        Private m_JSlabInsulationConfig As String
        Private m_JBasementInsulation As Measure(Of UnitRValue)
#End Region

#Region "Below grade walls"
        ''' <summary>The average depth below grade of the room's exposed walls, weighted by their length.</summary>
        Public ReadOnly Property AverageDepthBelowGrade As Measure(Of UnitLength)
            Get
                Return WeightedByLength(ExteriorWalls, Function(w) w.DepthBelowGrade)
            End Get
        End Property

        ''' <summary>
        ''' The average full height of the room's exposed basement walls (depth below grade plus the
        ''' basement wall above grade), weighted by their length.
        ''' </summary>
        Public ReadOnly Property AverageBasementWallHeight As Measure(Of UnitLength)
            Get
                Return WeightedByLength(ExposedBasementWalls, Function(w) w.DepthBelowGrade + w.BasementHeightAboveGrade)
            End Get
        End Property

        ''' <summary>The area of the room's exposed walls below grade.</summary>
        Public ReadOnly Property TotalWallAreaBelowGrade As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each w In ExteriorWalls
                    total = total + w.AreaBelowGrade
                Next
                Return total
            End Get
        End Property

        ''' <summary>The area of the room's exposed basement walls above grade.</summary>
        Public ReadOnly Property TotalBasementWallAreaAboveGrade As Measure(Of UnitArea)
            Get
                Dim total As Measure(Of UnitArea) = UnitArea.Zero
                For Each w In ExteriorWalls
                    total = total + w.AreaBasementAboveGrade
                Next
                Return total
            End Get
        End Property

        ''' <summary>
        ''' The exposed length of a basement room's walls that stand on grade (no depth below it):
        ''' the walk-out part of its floor edge, which loses heat as a slab on grade.
        ''' </summary>
        Public ReadOnly Property SlabOnGradeExposedLength As Measure(Of UnitLength)
            Get
                Dim total As Measure(Of UnitLength) = UnitLength.Zero
                For Each w In ExposedBasementWalls
                    If w.DepthBelowGrade.RawValue <= 0 Then total = total + w.ExposedLength
                Next
                Return total
            End Get
        End Property

        ' The average of a value over walls, each counted by its length; zero for no length.
        Private Shared Function WeightedByLength(ByVal walls As List(Of Wall), ByVal value As Func(Of Wall, Measure(Of UnitLength))) As Measure(Of UnitLength)
            Dim sum As Double = 0, length As Double = 0
            For Each w In walls
                Dim l = w.Length.RawValue
                sum += l * Math.Max(0, value(w).RawValue)
                length += l
            Next
            If length <= 0 Then Return UnitLength.Zero
            Return New Measure(Of UnitLength)(sum / length, UnitLength.Meters)
        End Function
#End Region

#Region "Foundations"
        ''' <summary>The room's CSA F280-M90 basement; the document's default when none is set (Nothing sets it back).</summary>
        Public Property Basement As CSA.CSABasement
            Get
                If m_Basement Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.CSABasement
                Return m_Basement
            End Get
            Set(value As CSA.CSABasement)
                m_Basement = value
            End Set
        End Property

        ''' <summary>The room's CSA F280-M90 slab; the document's default when none is set (Nothing sets it back).</summary>
        Public Property Slab As CSA.CSASlab
            Get
                If m_Slab Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.CSASlab
                Return m_Slab
            End Get
            Set(value As CSA.CSASlab)
                m_Slab = value
            End Set
        End Property

        ''' <summary>True when the room has no basement of its own and uses the document's.</summary>
        Public ReadOnly Property IsDefaultBasement As Boolean
            Get
                Return m_Basement Is Nothing
            End Get
        End Property

        ''' <summary>True when the room has no slab of its own and uses the document's.</summary>
        Public ReadOnly Property IsDefaultSlab As Boolean
            Get
                Return m_Slab Is Nothing
            End Get
        End Property

        ''' <summary>The room's CSA F280-12 basement settings; the document's default when none is set.</summary>
        Public Property CSABasementFoundation As CSABasements.CSABasementSettings
            Get
                If m_CSABasementFoundation Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.CSABasementFoundation
                Return m_CSABasementFoundation
            End Get
            Set(value As CSABasements.CSABasementSettings)
                m_CSABasementFoundation = value
            End Set
        End Property

        ''' <summary>The room's CSA F280-12 slab settings; the document's default when none is set.</summary>
        Public Property CSASlabFoundation As CSABasements.CSASlabSettings
            Get
                If m_CSASlabFoundation Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.CSASlabFoundation
                Return m_CSASlabFoundation
            End Get
            Set(value As CSABasements.CSASlabSettings)
                m_CSASlabFoundation = value
            End Set
        End Property

        ''' <summary>The Manual J slab edge insulation; the document's default when none is set.</summary>
        Public Property JSlabInsulation As Measure(Of UnitRValue)
            Get
                If m_JSlabInsulation Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.SlabInsulation
                Return m_JSlabInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_JSlabInsulation = value
            End Set
        End Property

        ''' <summary>The Manual J slab insulation configuration code; the document's default when none is set.</summary>
        Public Property JSlabInsulationConfig As String
            Get
                If String.IsNullOrEmpty(m_JSlabInsulationConfig) AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.JSlabInsulationConfig
                Return m_JSlabInsulationConfig
            End Get
            Set(value As String)
                m_JSlabInsulationConfig = value
            End Set
        End Property

        ''' <summary>The Manual J basement floor insulation; the document's default when none is set.</summary>
        Public Property JBasementInsulation As Measure(Of UnitRValue)
            Get
                If m_JBasementInsulation Is Nothing AndAlso Document IsNot Nothing Then Return Document.ConstructionDefaults.BasementInsulation
                Return m_JBasementInsulation
            End Get
            Set(value As Measure(Of UnitRValue))
                m_JBasementInsulation = value
            End Set
        End Property
#End Region

    End Class

End Namespace
