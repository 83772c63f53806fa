Imports System.Collections.ObjectModel
Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.Radiant

    ''' <summary>
    ''' Kind of project, which sets the recommended circuit lengths.
    ''' </summary>
    Public Enum ProjectCategoryEnum
        Residential = 0
        Commercial = 1
    End Enum

    ''' <summary>
    ''' The settings of a manifold model: its type, what it has and its named settings.
    ''' </summary>
    Public Class ManifoldSettings

        ''' <summary>ID of the manifold type.</summary>
        Public Property TypeID As String = String.Empty

        ''' <summary>Name of the manifold type.</summary>
        Public Property TypeName As String = String.Empty

        ''' <summary>Description.</summary>
        Public Property Description As String = String.Empty

        ''' <summary>True when the circuits can take actuators.</summary>
        Public Property CanHaveActuators As Boolean

        ''' <summary>True when the manifold has its own circulator.</summary>
        Public Property HasCirculator As Boolean

        ''' <summary>True when the manifold controls its water temperature.</summary>
        Public Property HasWaterTempControl As Boolean

        ''' <summary>Name of the manifold's picture.</summary>
        Public Property PictureName As String = String.Empty

        ''' <summary>Named settings of the model (for example a valve setting).</summary>
        Public Property Settings As New Dictionary(Of String, String)

        ''' <summary>
        ''' A copy with its own settings.
        ''' </summary>
        Public Function Clone() As ManifoldSettings
            Dim c As ManifoldSettings = DirectCast(MemberwiseClone(), ManifoldSettings)
            c.Settings = New Dictionary(Of String, String)(Settings)
            Return c
        End Function

        ''' <summary>
        ''' The type name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return TypeName
        End Function

    End Class

    ''' <summary>
    ''' A water temperature control scheme (for example a mixing valve or injection pump).
    ''' </summary>
    Public Class WaterTempControlSchemeSettings

        ''' <summary>Scheme ID.</summary>
        Public Property SchemeID As String = String.Empty

        ''' <summary>Scheme name.</summary>
        Public Property SchemeName As String = String.Empty

        ''' <summary>A copy.</summary>
        Public Function Clone() As WaterTempControlSchemeSettings
            Return DirectCast(MemberwiseClone(), WaterTempControlSchemeSettings)
        End Function

        ''' <summary>The scheme name.</summary>
        Public Overrides Function ToString() As String
            Return SchemeName
        End Function

    End Class

    ''' <summary>
    ''' How circuits are cut from tubing coils: coils to prefer, coils not to use and how hard to
    ''' search.
    ''' </summary>
    Public Class CoilMappingSettings
        Implements IObjectState

        ''' <summary>
        ''' Search effort of the coil mapping.
        ''' </summary>
        Public Enum OptimizationLevel
            Level0 = 0
            Level1 = 1
            Fast = 2
            Quick = 3
            Detailed = 4
        End Enum

        ''' <summary>IDs of the coils to use first.</summary>
        Public Property PreferedCoilIDs As New List(Of String)

        ''' <summary>IDs of the coils never to use.</summary>
        Public Property NotAllowedCoilIDs As New List(Of String)

        ''' <summary>True when each floor plan's circuits are cut from their own coils.</summary>
        Public Property MapFloorplansIndividually As Boolean

        ''' <summary>The level to use instead of the project's default, when set.</summary>
        Public Property OptimizationLevelOverride As OptimizationLevel?

        ''' <summary>A copy with its own lists.</summary>
        Public Function Clone() As CoilMappingSettings
            Dim c As New CoilMappingSettings
            c.RestoreState(SaveState())
            Return c
        End Function

        ''' <summary>The lists and override in a storage.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("PreferedCoilIDs", String.Join("|", PreferedCoilIDs))
            s.WriteValue("NotAllowedCoilIDs", String.Join("|", NotAllowedCoilIDs))
            s.WriteValue("MapFloorplansIndividually", MapFloorplansIndividually)
            s.WriteValue("OptimizationLevelOverride", If(OptimizationLevelOverride.HasValue, CInt(OptimizationLevelOverride.Value), -1))
            Return s
        End Function

        ''' <summary>Reads what SaveState wrote.</summary>
        Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
            PreferedCoilIDs = SplitIDs(storage.ReadString("PreferedCoilIDs", String.Empty))
            NotAllowedCoilIDs = SplitIDs(storage.ReadString("NotAllowedCoilIDs", String.Empty))
            MapFloorplansIndividually = storage.ReadBoolean("MapFloorplansIndividually")
            Dim level As Integer = storage.ReadInteger("OptimizationLevelOverride", -1)
            OptimizationLevelOverride = If(level < 0, New OptimizationLevel?(), CType(level, OptimizationLevel))
        End Sub

        Private Shared Function SplitIDs(ByVal text As String) As List(Of String)
            Return text.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries).ToList()
        End Function

    End Class

    ''' <summary>
    ''' Two tube spacings in one panel: the first over Area1Fraction of the area, the second over
    ''' the rest.
    ''' </summary>
    Public Class MultipleSpacingSettings
        Implements IObjectState

        ''' <summary>One spacing of 12 inches over the whole area.</summary>
        Public Sub New()
            Me.New(12 * UnitLength.Inches)
        End Sub

        ''' <summary>One spacing over the whole area.</summary>
        Public Sub New(ByVal spacing As Measure(Of UnitLength))
            Spacing1 = spacing
            Spacing2 = spacing
            Area1Fraction = 1.0
        End Sub

        ''' <summary>Spacing over the first part.</summary>
        Public Property Spacing1 As Measure(Of UnitLength)

        ''' <summary>Spacing over the second part.</summary>
        Public Property Spacing2 As Measure(Of UnitLength)

        ''' <summary>Share (0 to 1) of the area at Spacing1.</summary>
        Public Property Area1Fraction As Double

        ''' <summary>True when both parts have area and their spacings differ.</summary>
        Public ReadOnly Property IsMultiSpacing As Boolean
            Get
                Return Area1Fraction > 0 AndAlso Area1Fraction < 1 AndAlso Not Spacing1.ApproxEqualTo(Spacing2)
            End Get
        End Property

        ''' <summary>
        ''' The single spacing that needs the same tube length: 1 / (f / S1 + (1 − f) / S2).
        ''' </summary>
        Public ReadOnly Property AverageSpacing As Measure(Of UnitLength)
            Get
                Dim perLength As Double = Area1Fraction / Spacing1.ConvertTo(UnitLength.Meters) + (1 - Area1Fraction) / Spacing2.ConvertTo(UnitLength.Meters)
                Return (1.0 / perLength) * UnitLength.Meters
            End Get
        End Property

        ''' <summary>A copy.</summary>
        Public Function Clone() As MultipleSpacingSettings
            Return DirectCast(MemberwiseClone(), MultipleSpacingSettings)
        End Function

        ''' <summary>True for the same spacings and share.</summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim o As MultipleSpacingSettings = TryCast(obj, MultipleSpacingSettings)
            Return o IsNot Nothing AndAlso Spacing1.ApproxEqualTo(o.Spacing1) AndAlso Spacing2.ApproxEqualTo(o.Spacing2) AndAlso Math.Abs(Area1Fraction - o.Area1Fraction) < 0.0000001
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return Area1Fraction.GetHashCode()
        End Function

        ''' <summary>"S1 / S2" in the template's format, or the one spacing.</summary>
        Public Overloads Function ToString(ByVal template As IMeasureInputTemplate) As String
            If Not IsMultiSpacing Then Return template.Format(Spacing1)
            Return template.Format(Spacing1) & " / " & template.Format(Spacing2)
        End Function

        ''' <summary>ToString followed by the units.</summary>
        Public Function ToStringWithUnits(ByVal template As IMeasureInputTemplate) As String
            Return ToString(template) & " " & template.UnitsText
        End Function

        ''' <summary>The spacings and share in a storage.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("Spacing1", Spacing1.ConvertTo(UnitLength.Meters))
            s.WriteValue("Spacing2", Spacing2.ConvertTo(UnitLength.Meters))
            s.WriteValue("Area1Fraction", Area1Fraction)
            Return s
        End Function

        ''' <summary>Reads what SaveState wrote.</summary>
        Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
            Spacing1 = storage.ReadDouble("Spacing1") * UnitLength.Meters
            Spacing2 = storage.ReadDouble("Spacing2") * UnitLength.Meters
            Area1Fraction = storage.ReadDouble("Area1Fraction")
        End Sub

    End Class

    ''' <summary>
    ''' A panel area split between two spacings (<see cref="MultipleSpacingSettings"/>), with the
    ''' tube lengths they need (area over spacing) shared by a number of circuits.
    ''' </summary>
    Public Class MultipleSpacing
        Implements System.ComponentModel.INotifyPropertyChanged

        Private ReadOnly m_TotalArea As Measure(Of UnitArea)
        Private ReadOnly m_Settings As MultipleSpacingSettings
        Private m_NumCircuits As Integer

        ''' <summary>Raised for the lengths and average spacing when an area, a spacing or the number of circuits changes.</summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Private Sub OnResultsChanged()
            For Each name In {"Length1", "Length2", "SpacingAverage", "AverageLength"}
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(name))
            Next
        End Sub

        ''' <summary>The area and its spacing settings.</summary>
        Public Sub New(ByVal totalArea As Measure(Of UnitArea), ByVal settings As MultipleSpacingSettings)
            m_TotalArea = totalArea
            m_Settings = settings
            NumCircuits = 1
        End Sub

        ''' <summary>The settings being edited.</summary>
        Public ReadOnly Property SpacingSettings As MultipleSpacingSettings
            Get
                Return m_Settings
            End Get
        End Property

        ''' <summary>Whole area.</summary>
        Public ReadOnly Property TotalArea As Measure(Of UnitArea)
            Get
                Return m_TotalArea
            End Get
        End Property

        ''' <summary>Number of circuits sharing the tube.</summary>
        Public Property NumCircuits As Integer
            Get
                Return m_NumCircuits
            End Get
            Set(value As Integer)
                m_NumCircuits = value
                OnResultsChanged()
            End Set
        End Property

        ''' <summary>Area at Spacing1; setting it moves the rest to Area2.</summary>
        Public Property Area1 As Measure(Of UnitArea)
            Get
                Return m_TotalArea * m_Settings.Area1Fraction
            End Get
            Set(value As Measure(Of UnitArea))
                m_Settings.Area1Fraction = If(m_TotalArea.RawValue = 0, 1.0, Math.Max(0.0, Math.Min(1.0, value.RawValue / m_TotalArea.RawValue)))
                OnResultsChanged()
            End Set
        End Property

        ''' <summary>Area at Spacing2; setting it moves the rest to Area1.</summary>
        Public Property Area2 As Measure(Of UnitArea)
            Get
                Return m_TotalArea - Area1
            End Get
            Set(value As Measure(Of UnitArea))
                Area1 = m_TotalArea - value
            End Set
        End Property

        ''' <summary>First spacing.</summary>
        Public Property Spacing1 As Measure(Of UnitLength)
            Get
                Return m_Settings.Spacing1
            End Get
            Set(value As Measure(Of UnitLength))
                m_Settings.Spacing1 = value
                OnResultsChanged()
            End Set
        End Property

        ''' <summary>Second spacing.</summary>
        Public Property Spacing2 As Measure(Of UnitLength)
            Get
                Return m_Settings.Spacing2
            End Get
            Set(value As Measure(Of UnitLength))
                m_Settings.Spacing2 = value
                OnResultsChanged()
            End Set
        End Property

        ''' <summary>Tube length over Area1 (Area1 / Spacing1).</summary>
        Public ReadOnly Property Length1 As Measure(Of UnitLength)
            Get
                Return CType(Area1 / Spacing1, Measure(Of UnitLength))
            End Get
        End Property

        ''' <summary>Tube length over Area2 (Area2 / Spacing2).</summary>
        Public ReadOnly Property Length2 As Measure(Of UnitLength)
            Get
                Return CType(Area2 / Spacing2, Measure(Of UnitLength))
            End Get
        End Property

        ''' <summary>The single spacing needing the same length.</summary>
        Public ReadOnly Property SpacingAverage As Measure(Of UnitLength)
            Get
                Return m_Settings.AverageSpacing
            End Get
        End Property

        ''' <summary>Tube length per circuit.</summary>
        Public ReadOnly Property AverageLength As Measure(Of UnitLength)
            Get
                Return (Length1 + Length2) / Math.Max(1, NumCircuits)
            End Get
        End Property

    End Class

End Namespace
