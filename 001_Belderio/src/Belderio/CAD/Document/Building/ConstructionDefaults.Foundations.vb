Imports Belderio.HeatLoss.CSA
Imports Belderio.HeatLoss.CSA2012.Basements
Imports Belderio.Units

Namespace Belderio.CAD.Document.Building

    ''' <summary>
    ''' The foundations new rooms get: the basement and slab of the CSA F280-M90 tables (which the
    ''' standard method also uses), their CSA F280-12 settings, and the Manual J slab and basement
    ''' insulation and basement width. A quick design area's own set follows the project's for
    ''' each one it has not been given; the project's set makes a new CSA basement, slab or
    ''' settings the first time one is asked for after none was set.
    ''' </summary>
    Partial Public Class ConstructionDefaults

#Region "Fields"
        Private m_CSABasement As CSABasement
        Private m_CSASlab As CSASlab
        Private m_CSABasementFoundation As CSABasementSettings
        Private m_CSASlabFoundation As CSASlabSettings
        Private m_JSlabInsulationConfig As String
        Private m_SlabInsulation As Double?
        Private m_BasementInsulation As Double?
        Private m_BasementWidth As Double?
#End Region

        ''' <summary>The width of a new basement when none is set: 24 ft, inside the 20 to 32 ft of the Manual J basement floor tables.</summary>
        Public Shared ReadOnly DefaultBasementWidth As Measure(Of UnitLength) = 24 * UnitLength.Feet

#Region "CSA foundations"
        ''' <summary>The basement of the CSA F280-M90 tables.</summary>
        Public Property CSABasement As CSABasement
            Get
                If m_CSABasement Is Nothing Then
                    If Fallback IsNot Nothing Then Return Fallback.CSABasement
                    If m_Area Is Nothing Then m_CSABasement = New CSABasement
                End If
                Return m_CSABasement
            End Get
            Set(value As CSABasement)
                m_CSABasement = value
            End Set
        End Property

        ''' <summary>The slab on grade of the CSA F280-M90 tables.</summary>
        Public Property CSASlab As CSASlab
            Get
                If m_CSASlab Is Nothing Then
                    If Fallback IsNot Nothing Then Return Fallback.CSASlab
                    If m_Area Is Nothing Then m_CSASlab = New CSASlab
                End If
                Return m_CSASlab
            End Get
            Set(value As CSASlab)
                m_CSASlab = value
            End Set
        End Property

        ''' <summary>The basement's CSA F280-12 settings.</summary>
        Public Property CSABasementFoundation As CSABasementSettings
            Get
                If m_CSABasementFoundation Is Nothing Then
                    If Fallback IsNot Nothing Then Return Fallback.CSABasementFoundation
                    If m_Area Is Nothing Then m_CSABasementFoundation = New CSABasementSettings
                End If
                Return m_CSABasementFoundation
            End Get
            Set(value As CSABasementSettings)
                m_CSABasementFoundation = value
            End Set
        End Property

        ''' <summary>The slab's CSA F280-12 settings.</summary>
        Public Property CSASlabFoundation As CSASlabSettings
            Get
                If m_CSASlabFoundation Is Nothing Then
                    If Fallback IsNot Nothing Then Return Fallback.CSASlabFoundation
                    If m_Area Is Nothing Then m_CSASlabFoundation = New CSASlabSettings
                End If
                Return m_CSASlabFoundation
            End Get
            Set(value As CSASlabSettings)
                m_CSASlabFoundation = value
            End Set
        End Property
#End Region

#Region "Manual J foundations"
        ''' <summary>The Manual J slab configuration (its table code, such as "22B"); empty until set.</summary>
        Public Property JSlabInsulationConfig As String
            Get
                If m_JSlabInsulationConfig Is Nothing AndAlso Fallback IsNot Nothing Then Return Fallback.JSlabInsulationConfig
                Return If(m_JSlabInsulationConfig, String.Empty)
            End Get
            Set(value As String)
                m_JSlabInsulationConfig = value
            End Set
        End Property

        ''' <summary>The insulation of a Manual J slab; Nothing until set.</summary>
        Public Property SlabInsulation As Measure(Of UnitRValue)
            Get
                If m_SlabInsulation.HasValue Then Return m_SlabInsulation.Value * UnitRValue.R
                If Fallback IsNot Nothing Then Return Fallback.SlabInsulation
                Return Nothing
            End Get
            Set(value As Measure(Of UnitRValue))
                m_SlabInsulation = If(value Is Nothing, CType(Nothing, Double?), value.ConvertTo(UnitRValue.R))
            End Set
        End Property

        ''' <summary>The insulation of a Manual J basement floor; Nothing until set.</summary>
        Public Property BasementInsulation As Measure(Of UnitRValue)
            Get
                If m_BasementInsulation.HasValue Then Return m_BasementInsulation.Value * UnitRValue.R
                If Fallback IsNot Nothing Then Return Fallback.BasementInsulation
                Return Nothing
            End Get
            Set(value As Measure(Of UnitRValue))
                m_BasementInsulation = If(value Is Nothing, CType(Nothing, Double?), value.ConvertTo(UnitRValue.R))
            End Set
        End Property

        ''' <summary>The shortest width of the basement, for the Manual J basement floor tables; <see cref="DefaultBasementWidth"/> until set.</summary>
        Public Property BasementWidth As Measure(Of UnitLength)
            Get
                If m_BasementWidth.HasValue Then Return m_BasementWidth.Value * UnitLength.Inches
                If Fallback IsNot Nothing Then Return Fallback.BasementWidth
                Return DefaultBasementWidth
            End Get
            Set(value As Measure(Of UnitLength))
                m_BasementWidth = If(value Is Nothing, CType(Nothing, Double?), value.ConvertTo(UnitLength.Inches))
            End Set
        End Property
#End Region

        ' Gives a copy its own foundations. They are read first: the project's set makes those it
        ' has not made yet, so that it and its copy save the same state.
        Private Sub CloneFoundations(ByVal c As ConstructionDefaults)
            Dim made As Object() = {CSABasement, CSASlab, CSABasementFoundation, CSASlabFoundation}
            If m_CSABasement IsNot Nothing Then c.m_CSABasement = m_CSABasement.Clone()
            If m_CSASlab IsNot Nothing Then c.m_CSASlab = m_CSASlab.Clone()
            If m_CSABasementFoundation IsNot Nothing Then c.m_CSABasementFoundation = DirectCast(m_CSABasementFoundation.Clone(), CSABasementSettings)
            If m_CSASlabFoundation IsNot Nothing Then c.m_CSASlabFoundation = DirectCast(m_CSASlabFoundation.Clone(), CSASlabSettings)
        End Sub

    End Class

End Namespace
