Imports Belderio.Units

Namespace Belderio.HeatLoss
    ''' <summary>
    ''' A building element's construction. Its R value is the sum of its layers and its inside and
    ''' outside surface films; a construction with no layers carries its overall R value directly
    ''' (as glazing and doors usually do, from their U factor).
    ''' </summary>
    Public Class BuildingConstruction
        Implements IBuildingConstruction, Library.IObjectState

#Region "Fields"
        Private m_Name As String = ""
        Private m_Description As String = ""
        Private m_Code As String = ""
        Private m_Source As String = ""
        Private m_StructureType As StructureConstructionTypes = StructureConstructionTypes.Undefined
        Private m_Layers As New BuildingLayerCollection
        Private m_InsideFilm As Measure(Of UnitRValue) = 0.0 * UnitRValue.R
        Private m_OutsideFilm As Measure(Of UnitRValue) = 0.0 * UnitRValue.R
        Private m_OverallRv As Measure(Of UnitRValue) = 0.0 * UnitRValue.R
        Private m_SHGC As Double
        Private m_HasCoolingData As Boolean
#End Region

#Region "Constructors"
        Public Sub New()
        End Sub

        ''' <summary>A construction known only by its overall R value.</summary>
        Public Sub New(name As String, rv As Measure(Of UnitRValue))
            m_Name = name
            m_OverallRv = rv
        End Sub

        ''' <summary>A construction built up from layers, with surface films.</summary>
        Public Sub New(name As String, structureType As StructureConstructionTypes, insideFilm As Measure(Of UnitRValue), outsideFilm As Measure(Of UnitRValue), ParamArray layers As BuildingLayer())
            m_Name = name
            m_StructureType = structureType
            m_InsideFilm = insideFilm
            m_OutsideFilm = outsideFilm
            For Each l In layers
                m_Layers.Add(l)
            Next
        End Sub
#End Region

#Region "Properties"
        ''' <summary>Display name.</summary>
        Public Property Name As String Implements IBuildingConstruction.Name
            Get
                Return m_Name
            End Get
            Set(value As String)
                m_Name = value
            End Set
        End Property

        ''' <summary>Longer description.</summary>
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(value As String)
                m_Description = value
            End Set
        End Property

        ''' <summary>Table code of the construction (e.g. a Manual J construction number).</summary>
        Public Property Code As String
            Get
                Return m_Code
            End Get
            Set(value As String)
                m_Code = value
            End Set
        End Property

        ''' <summary>Where the construction comes from (a library, a standard, the user).</summary>
        Public Property Source As String
            Get
                Return m_Source
            End Get
            Set(value As String)
                m_Source = value
            End Set
        End Property

        ''' <summary>The element the construction describes.</summary>
        Public Property StructureType As StructureConstructionTypes Implements IBuildingConstruction.StructureType
            Get
                Return m_StructureType
            End Get
            Set(value As StructureConstructionTypes)
                m_StructureType = value
            End Set
        End Property

        ''' <summary>The element type as text.</summary>
        Public ReadOnly Property StructureTypeText As String Implements IBuildingConstruction.StructureTypeText
            Get
                Return m_StructureType.ToString.Replace("_", " ").Trim
            End Get
        End Property

        ''' <summary>The layers, outside to inside.</summary>
        Public ReadOnly Property Layers As BuildingLayerCollection
            Get
                Return m_Layers
            End Get
        End Property

        ''' <summary>Inside surface film resistance.</summary>
        Public Property InsideFilm As Measure(Of UnitRValue)
            Get
                Return m_InsideFilm
            End Get
            Set(value As Measure(Of UnitRValue))
                m_InsideFilm = value
            End Set
        End Property

        ''' <summary>Outside surface film resistance.</summary>
        Public Property OutsideFilm As Measure(Of UnitRValue)
            Get
                Return m_OutsideFilm
            End Get
            Set(value As Measure(Of UnitRValue))
                m_OutsideFilm = value
            End Set
        End Property

        ''' <summary>
        ''' Overall resistance: films plus the sum of the layers, or the overall value given where
        ''' there are no layers. Setting it gives a construction with no layers.
        ''' </summary>
        Public Overridable Property Rv As Measure(Of UnitRValue) Implements IBuildingConstruction.Rv
            Get
                If m_Layers.Count = 0 Then Return m_OverallRv
                Dim rsi As Double = m_InsideFilm.ConvertTo(UnitRValue.RSI) + m_OutsideFilm.ConvertTo(UnitRValue.RSI) + m_Layers.TotalRv.ConvertTo(UnitRValue.RSI)
                Return rsi * UnitRValue.RSI
            End Get
            Set(value As Measure(Of UnitRValue))
                m_Layers.Clear()
                m_InsideFilm = 0.0 * UnitRValue.R
                m_OutsideFilm = 0.0 * UnitRValue.R
                m_OverallRv = value
            End Set
        End Property

        ''' <summary>Overall heat transfer coefficient U = 1 / R.</summary>
        Public Property U_Value As Measure(Of UnitUValue) Implements IBuildingConstruction.U_Value
            Get
                Dim rsi As Double = Rv.ConvertTo(UnitRValue.RSI)
                If rsi <= 0 Then Throw New InvalidOperationException("Construction '" & m_Name & "' has no resistance.")
                Return (1.0 / rsi) * UnitUValue.USI
            End Get
            Set(value As Measure(Of UnitUValue))
                Dim usi As Double = value.ConvertTo(UnitUValue.USI)
                If usi <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(value), "A U value must be positive.")
                Rv = (1.0 / usi) * UnitRValue.RSI
            End Set
        End Property

        ''' <summary>Manual J construction number (same as the code).</summary>
        Public Property MJCode As String Implements IBuildingConstruction.MJCode
            Get
                Return Code
            End Get
            Set(value As String)
                Code = value
            End Set
        End Property

        ''' <summary>Base cooling load temperature difference, where one is set.</summary>
        Public Property BaseCLTD As Measure(Of UnitTemperatureDiff) Implements IBuildingConstruction.BaseCLTD

        ''' <summary>Solar heat gain coefficient of glazing (0 to 1).</summary>
        Public Property SHGC As Double Implements IBuildingConstruction.SHGC
            Get
                Return m_SHGC
            End Get
            Set(value As Double)
                m_SHGC = value
                m_HasCoolingData = True
            End Set
        End Property

        ''' <summary>True where the construction carries what a cooling load needs (SHGC for glazing).</summary>
        Public Property HasCoolingData As Boolean
            Get
                Return m_HasCoolingData
            End Get
            Set(value As Boolean)
                m_HasCoolingData = value
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Conduction through an area of this construction: Q = A · ΔT / R.
        ''' </summary>
        Public Function Heatloss(area As Measure(Of UnitArea), deltaT As Measure(Of UnitTemperatureDiff)) As Measure(Of UnitPower)
            Return HeatTransfer.Conduction(area, deltaT, Rv)
        End Function

        ''' <summary>True where the two have the same name, type and R value.</summary>
        Public Function IsEqualTo(other As IBuildingConstruction) As Boolean Implements IBuildingConstruction.IsEqualTo
            Return ConstructionCompare.SameConstruction(Me, other)
        End Function

        ''' <summary>A copy holding copies of the layers.</summary>
        Public Overridable Function Clone() As BuildingConstruction
            Dim c = DirectCast(MemberwiseClone(), BuildingConstruction)
            c.m_Layers = m_Layers.Clone
            Return c
        End Function

        ''' <summary>
        ''' The construction's state: its class's and its bases' fields that hold text, numbers,
        ''' flags, enums or measures, and its layers (so a project's defaults save and compare it).
        ''' </summary>
        Public Function SaveState() As Library.Storage Implements Library.IObjectState.SaveState
            Dim st As New Library.Storage
            For Each f In StateFields()
                st.WriteValue(f.Name, f.GetValue(Me))
            Next
            For i = 0 To m_Layers.Count - 1
                st.WriteValue("Layer" & i, m_Layers(i))
            Next
            Return st
        End Function

        ''' <summary>Takes the values and the layers from a state written by <see cref="SaveState"/>; values it lacks stay.</summary>
        Public Sub RestoreState(storage As Library.Storage) Implements Library.IObjectState.RestoreState
            For Each f In StateFields()
                If storage.ContainsKey(f.Name) Then f.SetValue(Me, storage.ReadValue(f.Name))
            Next
            m_Layers = New BuildingLayerCollection
            While storage.ContainsKey("Layer" & m_Layers.Count)
                m_Layers.Add(DirectCast(storage.ReadObject("Layer" & m_Layers.Count), BuildingLayer))
            End While
        End Sub

        ' The writable fields of the construction's class and its bases that hold text, numbers,
        ' flags, enums or measures.
        Private Function StateFields() As List(Of Reflection.FieldInfo)
            Dim result As New List(Of Reflection.FieldInfo)
            Dim t = Me.GetType()
            While t IsNot GetType(Object)
                result.AddRange(t.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly).
                    Where(Function(f) Not f.IsInitOnly AndAlso (f.FieldType.IsEnum OrElse Type.GetTypeCode(f.FieldType) <> TypeCode.Object OrElse GetType(MeasureBase).IsAssignableFrom(f.FieldType))))
                t = t.BaseType
            End While
            Return result
        End Function

        ''' <summary>The name with the R value written with <paramref name="template"/>: "name (value)".</summary>
        Public Function Text(template As MeasureInputTemplate(Of UnitRValue)) As String
            Return m_Name & " (" & template.ValueText(Rv) & ")"
        End Function

        Public Overrides Function ToString() As String
            Return m_Name
        End Function
#End Region
    End Class

    ''' <summary>
    ''' A construction given only by its name and overall R value.
    ''' </summary>
    Public Class BuildingRv
        Inherits BuildingConstruction

        Public Sub New()
        End Sub

        ''' <summary>A construction with this name and R value.</summary>
        Public Sub New(name As String, rv As Measure(Of UnitRValue))
            MyBase.New(name, rv)
        End Sub

        ''' <summary>Name to show for the construction's layer in place of its own; empty for none.</summary>
        Public Property LayerNameOverride As String = ""
    End Class
End Namespace
