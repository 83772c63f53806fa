' Three nested settings classes hold a project's Manual D defaults. FittingGroupDefaults seeds one
' fitting number per place from the first matching standard fitting for its flow type and shape.
' It exposes these numbers as change-notifying properties and saves them as named strings in a
' Storage. DefaultFittingSettings owns four such groups, one for each pairing of supply or return
' with round or rectangular. ManualDDuctDefaults owns those fitting settings plus the flexible
' duct settings. Each level saves by nesting its children's Storage under fixed keys and restores
' by reading those keys back into the same child objects it already holds.
Imports System.ComponentModel
Imports Belderio.Duct.ManualD.FlexibleDucting
Imports Belderio.Library

Namespace Belderio.Duct.ManualD.Fittings.Defaults

    ''' <summary>
    ''' The fitting numbers new ducts of one flow type and shape get at each place: elbows,
    ''' boots, takeoffs, the air handler connection and branches.
    ''' </summary>
    Public Class FittingGroupDefaults
        Implements IObjectState, INotifyPropertyChanged

        ''' <summary>
        ''' An empty string means no standard fitting of that group was found. SetValue turns
        ''' Nothing into empty, so these fields hold a fitting number or an empty string, not
        ''' Nothing.
        ''' </summary>
        Private m_Elbow As String = String.Empty
        Private m_Boot As String = String.Empty
        Private m_Takeoff As String = String.Empty
        Private m_AirHandler As String = String.Empty
        Private m_Branch As String = String.Empty

        ''' <summary>Raised when a default changes.</summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Defaults taken from the standard fittings: the first of each group for the flow type
        ''' and shape.
        ''' </summary>
        Public Sub New(ByVal flowType As DuctFlowType, ByVal shape As DuctShape)
            ' The standard collection is filtered once by flow type and shape, so each of the five
            ' lookups below searches only matching fittings.
            Dim fittings = DuctFittingCollection.Standard.Filter(flowType, shape)
            m_Elbow = FirstOf(fittings, DuctFittingGroup.Elbow)
            m_Boot = FirstOf(fittings, DuctFittingGroup.Boot)
            m_Takeoff = FirstOf(fittings, DuctFittingGroup.Takeoff)
            m_AirHandler = FirstOf(fittings, DuctFittingGroup.AirHandler)
            m_Branch = FirstOf(fittings, DuctFittingGroup.Branch)
        End Sub

        Private Shared Function FirstOf(ByVal fittings As DuctFittingCollection, ByVal group As DuctFittingGroup) As String
            ' The first fitting of the group in the filtered collection's order wins. If there is
            ' none, for example no boot for that flow type and shape, the default is an empty
            ' string instead of a failure.
            Dim f = fittings.FirstOrDefault(Function(x) x.Group = group)
            Return If(f Is Nothing, String.Empty, f.FittingNumber)
        End Function

        ''' <summary>
        ''' ByRef lets this one helper update whichever backing field the calling property passes.
        ''' Nothing is turned into empty before the comparison, so assigning Nothing to an already
        ''' empty default raises no event. The field is written before PropertyChanged is raised, so
        ''' handlers that read the property see the new value, and an unchanged value raises
        ''' nothing.
        ''' </summary>
        Private Sub SetValue(ByRef field As String, ByVal value As String, ByVal name As String)
            value = If(value, String.Empty)
            If field = value Then Return
            field = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        ''' <summary>The elbow's fitting number.</summary>
        Public Property Elbow As String
            Get
                Return m_Elbow
            End Get
            Set(ByVal value As String)
                SetValue(m_Elbow, value, NameOf(Elbow))
            End Set
        End Property

        ''' <summary>The boot's fitting number.</summary>
        Public Property Boot As String
            Get
                Return m_Boot
            End Get
            Set(ByVal value As String)
                SetValue(m_Boot, value, NameOf(Boot))
            End Set
        End Property

        ''' <summary>The takeoff's fitting number.</summary>
        Public Property Takeoff As String
            Get
                Return m_Takeoff
            End Get
            Set(ByVal value As String)
                SetValue(m_Takeoff, value, NameOf(Takeoff))
            End Set
        End Property

        ''' <summary>The air handler connection's fitting number.</summary>
        Public Property AirHandler As String
            Get
                Return m_AirHandler
            End Get
            Set(ByVal value As String)
                SetValue(m_AirHandler, value, NameOf(AirHandler))
            End Set
        End Property

        ''' <summary>The branch's fitting number.</summary>
        Public Property Branch As String
            Get
                Return m_Branch
            End Get
            Set(ByVal value As String)
                SetValue(m_Branch, value, NameOf(Branch))
            End Set
        End Property

        ''' <summary>The defaults' state.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            ' These keys must match the ones RestoreState reads. If a key is renamed here, states
            ' saved under the old name fall back to the current value on restore.
            Dim s As New Storage
            s.WriteValue("Elbow", m_Elbow)
            s.WriteValue("Boot", m_Boot)
            s.WriteValue("Takeoff", m_Takeoff)
            s.WriteValue("AirHandler", m_AirHandler)
            s.WriteValue("Branch", m_Branch)
            Return s
        End Function

        ''' <summary>Sets the defaults from a saved state; missing ones are kept.</summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            ' Values are assigned through the properties rather than the fields, so a restored
            ' value that differs raises PropertyChanged. The current value is passed as the
            ' fallback, so a key missing from the storage leaves that default unchanged and raises
            ' no event.
            Elbow = storage.ReadString("Elbow", m_Elbow)
            Boot = storage.ReadString("Boot", m_Boot)
            Takeoff = storage.ReadString("Takeoff", m_Takeoff)
            AirHandler = storage.ReadString("AirHandler", m_AirHandler)
            Branch = storage.ReadString("Branch", m_Branch)
        End Sub
    End Class

    ''' <summary>
    ''' The default fittings of supply and return ducts, round and rectangular.
    ''' </summary>
    Public Class DefaultFittingSettings
        Implements IObjectState

        ''' <summary>
        ''' Each group is built from the standard fittings when this object is created, so the
        ''' settings already hold usable defaults before any state is restored. Because the fields
        ''' are ReadOnly, these four instances stay the same for the object's lifetime.
        ''' </summary>
        Private ReadOnly m_SupplyRoundDefaults As New FittingGroupDefaults(DuctFlowType.Supply, DuctShape.Round)
        Private ReadOnly m_SupplyRectangularDefaults As New FittingGroupDefaults(DuctFlowType.Supply, DuctShape.Rectangular)
        Private ReadOnly m_ReturnRoundDefaults As New FittingGroupDefaults(DuctFlowType.Return, DuctShape.Round)
        Private ReadOnly m_ReturnRectangularDefaults As New FittingGroupDefaults(DuctFlowType.Return, DuctShape.Rectangular)

        ''' <summary>Round supply ducts.</summary>
        Public ReadOnly Property SupplyRoundDefaults As FittingGroupDefaults
            Get
                Return m_SupplyRoundDefaults
            End Get
        End Property

        ''' <summary>Rectangular supply ducts.</summary>
        Public ReadOnly Property SupplyRectangularDefaults As FittingGroupDefaults
            Get
                Return m_SupplyRectangularDefaults
            End Get
        End Property

        ''' <summary>Round return ducts.</summary>
        Public ReadOnly Property ReturnRoundDefaults As FittingGroupDefaults
            Get
                Return m_ReturnRoundDefaults
            End Get
        End Property

        ''' <summary>Rectangular return ducts.</summary>
        Public ReadOnly Property ReturnRectangularDefaults As FittingGroupDefaults
            Get
                Return m_ReturnRectangularDefaults
            End Get
        End Property

        ''' <summary>The settings' state.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            ' Each group's state is stored as its own nested Storage under a separate key. Because
            ' of this, the groups' identical inner keys, such as "Elbow", do not collide.
            s.WriteValue("SupplyRound", m_SupplyRoundDefaults.SaveState())
            s.WriteValue("SupplyRectangular", m_SupplyRectangularDefaults.SaveState())
            s.WriteValue("ReturnRound", m_ReturnRoundDefaults.SaveState())
            s.WriteValue("ReturnRectangular", m_ReturnRectangularDefaults.SaveState())
            Return s
        End Function

        ''' <summary>Sets the settings from a saved state.</summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            ' The fields are ReadOnly, so restoring passes the existing group objects to
            ' ReadToObject instead of assigning new ones. References obtained earlier from the
            ' properties, and any handlers attached to them, stay on the same objects after a
            ' restore.
            storage.ReadToObject("SupplyRound", m_SupplyRoundDefaults)
            storage.ReadToObject("SupplyRectangular", m_SupplyRectangularDefaults)
            storage.ReadToObject("ReturnRound", m_ReturnRoundDefaults)
            storage.ReadToObject("ReturnRectangular", m_ReturnRectangularDefaults)
        End Sub
    End Class

    ''' <summary>
    ''' The Manual D defaults of a project: default fittings and flexible duct installation.
    ''' </summary>
    Public Class ManualDDuctDefaults
        Implements IObjectState

        ''' <summary>
        ''' Both children are created with their own defaults, so a new project's defaults are
        ''' complete even if no saved state is ever restored.
        ''' </summary>
        Private ReadOnly m_DefaultFittings As New DefaultFittingSettings
        Private ReadOnly m_FlexDuctDefaults As New FlexDuctSettings

        ''' <summary>The default fittings.</summary>
        Public ReadOnly Property DefaultFittings As DefaultFittingSettings
            Get
                Return m_DefaultFittings
            End Get
        End Property

        ''' <summary>How flexible duct is installed.</summary>
        Public ReadOnly Property FlexDuctDefaults As FlexDuctSettings
            Get
                Return m_FlexDuctDefaults
            End Get
        End Property

        ''' <summary>The defaults' state.</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            ' This uses the same nesting one level up. The result is a three-level tree: project
            ' defaults, then fitting settings, then each group's five fitting numbers.
            s.WriteValue("DefaultFittings", m_DefaultFittings.SaveState())
            s.WriteValue("FlexDuct", m_FlexDuctDefaults.SaveState())
            Return s
        End Function

        ''' <summary>Sets the defaults from a saved state.</summary>
        Public Sub RestoreState(ByVal storage As Storage) Implements IObjectState.RestoreState
            ' The keys match those written by SaveState. The children are passed in place, as in
            ' DefaultFittingSettings, so callers holding DefaultFittings or FlexDuctDefaults keep
            ' valid references.
            storage.ReadToObject("DefaultFittings", m_DefaultFittings)
            storage.ReadToObject("FlexDuct", m_FlexDuctDefaults)
        End Sub
    End Class

End Namespace
