' Keeps the heat that people, plants and appliances give off inside a room, and for the whole
' house adds a fixed appliance allowance. Every total converts its parts to Btu/h, adds them as
' plain numbers and wraps the sum back into a Measure. The block settings reuse the room
' arithmetic and only override the protected ExtraSensible hook, which TotalSensible reads, so the
' allowance lands in the sensible total alone. SaveState and RestoreState round-trip through
' Library.Storage, and the block versions call the base first so both write and read the same
' storage.
Imports System.ComponentModel
Imports Belderio.Units

Namespace Belderio.HeatLoss.ManualJ
    ''' <summary>An appliance or other internal gain: its sensible and latent heat.</summary>
    Public Class JInternalLoadItem
        ''' <summary>
        ''' Defaults are an empty name and zero heat, so an item made with the parameterless
        ''' constructor reports zero rather than Nothing.
        ''' </summary>
        Private m_Text As String = ""
        Private m_TotalSensible As Measure(Of UnitPower) = UnitPower.Zero
        Private m_TotalLatent As Measure(Of UnitPower) = UnitPower.Zero

        ''' <summary>
        ''' Leaves the field defaults in place: empty name, zero sensible and zero latent heat.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>An item with this name and heat, Btu/h.</summary>
        Public Sub New(text As String, sensibleBtuh As Double, latentBtuh As Double)
            m_Text = text
            ' The numbers are taken as Btu/h, so New JInternalLoadItem("Dishwasher", 200, 100)
            ' holds 200 Btu/h sensible and 100 Btu/h latent.
            m_TotalSensible = sensibleBtuh * UnitPower.Btu_per_Hour
            m_TotalLatent = latentBtuh * UnitPower.Btu_per_Hour
        End Sub

        ''' <summary>Name.</summary>
        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
            End Set
        End Property

        ''' <summary>Sensible heat.</summary>
        Public Property TotalSensible As Measure(Of UnitPower)
            Get
                Return m_TotalSensible
            End Get
            Set(value As Measure(Of UnitPower))
                m_TotalSensible = value
            End Set
        End Property

        ''' <summary>Latent heat.</summary>
        Public Property TotalLatent As Measure(Of UnitPower)
            Get
                Return m_TotalLatent
            End Get
            Set(value As Measure(Of UnitPower))
                m_TotalLatent = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            ' Returns the name, so a list of items displays each by its name.
            Return m_Text
        End Function
    End Class

    ''' <summary>Internal gain items.</summary>
    Public Class JInternalLoadItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of JInternalLoadItem)
    End Class

    ''' <summary>
    ''' The internal gains of a room: occupants (230 Btu/h sensible and 200 latent each), plants
    ''' (latent only: 10, 20 and 40 Btu/h for small, medium and large) and appliances.
    ''' </summary>
    Public Class JInternalLoadsRoomSettings
        Implements Library.IObjectState
        Private m_NumOccupants As Integer
        Private m_SmallPlants As Integer
        Private m_MediumPlants As Integer
        Private m_LargePlants As Integer
        ''' <summary>
        ''' The list is created here, the setter turns Nothing into an empty list, and RestoreState
        ''' builds a new one, so the totals can call Sum on it without a null check.
        ''' </summary>
        Private m_Loads As New JInternalLoadItemCollection

        ''' <summary>Occupants at the cooling peak.</summary>
        Public Property NumOccupants As Integer
            Get
                Return m_NumOccupants
            End Get
            Set(value As Integer)
                m_NumOccupants = value
            End Set
        End Property

        ''' <summary>Small plants.</summary>
        Public Property SmallPlants As Integer
            Get
                Return m_SmallPlants
            End Get
            Set(value As Integer)
                m_SmallPlants = value
            End Set
        End Property

        ''' <summary>Medium plants.</summary>
        Public Property MediumPlants As Integer
            Get
                Return m_MediumPlants
            End Get
            Set(value As Integer)
                m_MediumPlants = value
            End Set
        End Property

        ''' <summary>Large plants.</summary>
        Public Property LargePlants As Integer
            Get
                Return m_LargePlants
            End Get
            Set(value As Integer)
                m_LargePlants = value
            End Set
        End Property

        ''' <summary>Appliances and other items.</summary>
        Public Property Loads As JInternalLoadItemCollection
            Get
                Return m_Loads
            End Get
            Set(value As JInternalLoadItemCollection)
                ' Assigning Nothing gives an empty list instead.
                m_Loads = If(value, New JInternalLoadItemCollection)
            End Set
        End Property

        ''' <summary>Sensible heat of the occupants.</summary>
        Public ReadOnly Property OccupantSensible As Measure(Of UnitPower)
            Get
                ' Multiplies the per-person figure from JLoadCalculation by the count; 3 occupants
                ' give 3 × PersonSensible Btu/h.
                Return (JLoadCalculation.PersonSensible * m_NumOccupants) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Latent heat of the occupants.</summary>
        Public ReadOnly Property OccupantLatent As Measure(Of UnitPower)
            Get
                Return (JLoadCalculation.PersonLatent * m_NumOccupants) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Latent heat of the plants.</summary>
        Public ReadOnly Property TotalPlantLatent As Measure(Of UnitPower)
            Get
                ' Example: 2 small, 1 medium and 1 large plant give 2×10 + 20 + 40 = 80 Btu/h.
                Return (10.0 * m_SmallPlants + 20.0 * m_MediumPlants + 40.0 * m_LargePlants) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Extra sensible heat of the whole (block) settings; none for a room.</summary>
        Protected Overridable ReadOnly Property ExtraSensible As Double
            Get
                ' Zero for a room; JInternalLoadsBlockSettings overrides it with its appliance
                ' allowance.
                Return 0
            End Get
        End Property

        ''' <summary>Occupants and items (and the block's scenario), sensible.</summary>
        Public ReadOnly Property TotalSensible As Measure(Of UnitPower)
            Get
                ' Plants are left out because they are latent only. Example for a block with 2
                ' occupants, the Standard allowance and one refrigerator item: 2 × PersonSensible
                ' + 1200 + 300 Btu/h.
                Return (OccupantSensible.ConvertTo(UnitPower.Btu_per_Hour) + ExtraSensible + m_Loads.Sum(Function(l) l.TotalSensible.ConvertTo(UnitPower.Btu_per_Hour))) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Occupants, plants and items, latent.</summary>
        Public ReadOnly Property TotalLatent As Measure(Of UnitPower)
            Get
                ' ExtraSensible is not added here, so the appliance allowance never raises the
                ' latent total.
                Return (OccupantLatent.ConvertTo(UnitPower.Btu_per_Hour) + TotalPlantLatent.ConvertTo(UnitPower.Btu_per_Hour) + m_Loads.Sum(Function(l) l.TotalLatent.ConvertTo(UnitPower.Btu_per_Hour))) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Sensible plus latent.</summary>
        Public ReadOnly Property TotalLoad As Measure(Of UnitPower)
            Get
                Return (TotalSensible.ConvertTo(UnitPower.Btu_per_Hour) + TotalLatent.ConvertTo(UnitPower.Btu_per_Hour)) * UnitPower.Btu_per_Hour
            End Get
        End Property

        ''' <summary>Items offered for adding (typical residential values, Btu/h).</summary>
        Public Shared ReadOnly Property LoadList As ObjectModel.Collection(Of JInternalLoadItem)
            Get
                ' Builds a fresh collection of fresh items on every read, so a caller that edits
                ' or adds to the returned list does not change what the next caller gets.
                Return New ObjectModel.Collection(Of JInternalLoadItem) From {
                    New JInternalLoadItem("Refrigerator", 300, 0),
                    New JInternalLoadItem("Freezer", 300, 0),
                    New JInternalLoadItem("Range and oven (cooking)", 1200, 300),
                    New JInternalLoadItem("Dishwasher", 200, 100),
                    New JInternalLoadItem("Clothes dryer (vented)", 300, 0),
                    New JInternalLoadItem("Television", 150, 0),
                    New JInternalLoadItem("Computer and monitor", 300, 0),
                    New JInternalLoadItem("Lighting, 100 W", 341, 0),
                    New JInternalLoadItem("Aquarium", 100, 100)}
            End Get
        End Property

        ''' <summary>The settings as stored values (loads in Btu/h, one nested storage an item).</summary>
        Public Overridable Function SaveState() As Library.Storage Implements Library.IObjectState.SaveState
            Dim st As New Library.Storage
            st.WriteValue("NumOccupants", m_NumOccupants)
            st.WriteValue("SmallPlants", m_SmallPlants)
            st.WriteValue("MediumPlants", m_MediumPlants)
            st.WriteValue("LargePlants", m_LargePlants)
            ' The count is written before the items so RestoreState knows how many "Load" keys to
            ' look for.
            st.WriteValue("LoadCount", m_Loads.Count)
            For i = 0 To m_Loads.Count - 1
                Dim item As New Library.Storage
                item.WriteValue("Text", m_Loads(i).Text)
                item.WriteValue("Sensible", m_Loads(i).TotalSensible.ConvertTo(UnitPower.Btu_per_Hour))
                item.WriteValue("Latent", m_Loads(i).TotalLatent.ConvertTo(UnitPower.Btu_per_Hour))
                ' Each item is its own nested Storage under "Load0", "Load1" and so on, holding
                ' Text, Sensible and Latent in Btu/h.
                st.WriteValue("Load" & i, item)
            Next
            Return st
        End Function

        ''' <summary>Takes the settings from stored values; missing values read as none.</summary>
        Public Overridable Sub RestoreState(storage As Library.Storage) Implements Library.IObjectState.RestoreState
            ' A missing key reads as 0, so storage from before a value existed restores as none.
            m_NumOccupants = storage.ReadInteger("NumOccupants", 0)
            m_SmallPlants = storage.ReadInteger("SmallPlants", 0)
            m_MediumPlants = storage.ReadInteger("MediumPlants", 0)
            m_LargePlants = storage.ReadInteger("LargePlants", 0)
            ' A new list replaces the old one instead of clearing it, so a list handed out earlier
            ' by Loads keeps its items.
            m_Loads = New JInternalLoadItemCollection
            For i = 0 To storage.ReadInteger("LoadCount", 0) - 1
                ' Entries that are missing or not a nested Storage are skipped, so the restored
                ' list can be shorter than LoadCount and later items move up in position.
                Dim item = TryCast(storage.ReadValue("Load" & i), Library.Storage)
                If item Is Nothing Then Continue For
                ' Missing item values read as an empty name and zero heat.
                m_Loads.Add(New JInternalLoadItem(item.ReadString("Text", ""), item.ReadDouble("Sensible", 0), item.ReadDouble("Latent", 0)))
            Next
        End Sub

        ''' <summary>A copy with its own item list.</summary>
        Public Overridable Function Clone() As JInternalLoadsRoomSettings
            ' MemberwiseClone copies the occupant and plant counts but would share the m_Loads
            ' reference, so a new list is made for the copy.
            Dim c = DirectCast(MemberwiseClone(), JInternalLoadsRoomSettings)
            c.m_Loads = New JInternalLoadItemCollection
            For Each l In m_Loads
                ' The items themselves are shared with the original: adding or removing in the
                ' copy leaves the original alone, but changing an item's heat shows in both.
                c.m_Loads.Add(l)
            Next
            Return c
        End Function
    End Class

    ''' <summary>Appliance allowance of a whole house.</summary>
    Public Enum InternalLoadScenario
        ''' <summary>
        ''' ScenarioLoad multiplies these numeric values by 1200, so None gives 0, Standard 1200 and
        ''' Entertainment 2400 Btu/h; renumbering them would change the allowance.
        ''' </summary>
        <Description("No appliance allowance")> None = 0
        <Description("Appliance allowance, 1200 Btu/h")> Standard = 1
        <Description("Appliance allowance, 2400 Btu/h (entertainment)")> Entertainment = 2
    End Enum

    ''' <summary>The internal gains of the whole house (block): a room's gains plus an appliance allowance.</summary>
    Public Class JInternalLoadsBlockSettings
        Inherits JInternalLoadsRoomSettings

        ''' <summary>
        ''' A new block starts with the Standard allowance, matching the default RestoreState uses.
        ''' </summary>
        Private m_Scenario As InternalLoadScenario = InternalLoadScenario.Standard

        ''' <summary>Appliance allowance.</summary>
        Public Property Scenario As InternalLoadScenario
            Get
                Return m_Scenario
            End Get
            Set(value As InternalLoadScenario)
                m_Scenario = value
            End Set
        End Property

        ''' <summary>Sensible heat of the allowance.</summary>
        Public ReadOnly Property ScenarioLoad As Measure(Of UnitPower)
            Get
                ' Example: Entertainment (2) gives 1200 × 2 = 2400 Btu/h.
                Return (1200.0 * CInt(m_Scenario)) * UnitPower.Btu_per_Hour
            End Get
        End Property

        Protected Overrides ReadOnly Property ExtraSensible As Double
            Get
                ' Through this override the allowance reaches the inherited TotalSensible, and
                ' from there TotalLoad.
                Return ScenarioLoad.ConvertTo(UnitPower.Btu_per_Hour)
            End Get
        End Property

        ''' <summary>The room settings' values and the appliance allowance.</summary>
        Public Overrides Function SaveState() As Library.Storage
            ' The base writes the counts and items first; the allowance is added to that same
            ' storage under "Scenario".
            Dim st = MyBase.SaveState()
            st.WriteValue("Scenario", CInt(m_Scenario))
            Return st
        End Function

        ''' <summary>Takes the settings and the allowance from stored values.</summary>
        Public Overrides Sub RestoreState(storage As Library.Storage)
            ' The base restores counts and items before the allowance is read.
            MyBase.RestoreState(storage)
            ' A missing "Scenario" key restores as Standard, the same as a newly made block.
            m_Scenario = CType(storage.ReadInteger("Scenario", CInt(InternalLoadScenario.Standard)), InternalLoadScenario)
        End Sub
    End Class
End Namespace
