Imports Belderio.Library
Imports Belderio.Units

Namespace Belderio.Radiant.SupplyReturn

    ''' <summary>
    ''' The supply and return fitting chosen for a manifold: the selection, its components and
    ''' family, and whether the user chose it.
    ''' </summary>
    Public Class FittingSelectionInfo

        ''' <summary>ID of the chosen fitting selection (empty for none).</summary>
        Public Property SelectionID As String = String.Empty
        ''' <summary>Components of the selection.</summary>
        Public Property ComponentIDs As New List(Of String)
        ''' <summary>Fitting family of the selection.</summary>
        Public Property FittingFamilyID As String = String.Empty
        ''' <summary>Components the user added.</summary>
        Public Property CustomComponents As New List(Of String)
        ''' <summary>True when the user chose the selection (it is kept when recalculating).</summary>
        Public Property IsUSerSelection As Boolean

        ''' <summary>Sets the selection.</summary>
        Public Sub SetSelection(ByVal selectionID As String, ByVal componentIDs As IEnumerable(Of String), ByVal fittingFamilyID As String, ByVal customComponents As IEnumerable(Of String), ByVal isUserSelection As Boolean)
            Me.SelectionID = selectionID
            Me.ComponentIDs = New List(Of String)(componentIDs)
            Me.FittingFamilyID = fittingFamilyID
            Me.CustomComponents = New List(Of String)(customComponents)
            Me.IsUSerSelection = isUserSelection
        End Sub

        ''' <summary>Removes the selection and its components, keeping the family.</summary>
        Public Sub Clear()
            SelectionID = String.Empty
            ComponentIDs.Clear()
            CustomComponents.Clear()
            IsUSerSelection = False
        End Sub

        ''' <summary>Drops the selection and the family so the defaults choose again.</summary>
        Public Sub SetToTrackDefaults()
            Clear()
            FittingFamilyID = String.Empty
        End Sub

        ''' <summary>A copy with its own lists.</summary>
        Public Function Clone() As FittingSelectionInfo
            Dim c As FittingSelectionInfo = DirectCast(MemberwiseClone(), FittingSelectionInfo)
            c.ComponentIDs = New List(Of String)(ComponentIDs)
            c.CustomComponents = New List(Of String)(CustomComponents)
            Return c
        End Function

    End Class

    ''' <summary>
    ''' Supply and return piping of a manifold: tube, length, the fitting chosen and the head losses
    ''' worked out for them.
    ''' </summary>
    Public Class SupplyReturnInformation
        Implements IObjectState

        ''' <summary>Tube type (empty when none is chosen).</summary>
        Public Property TubeTypeID As String = String.Empty
        ''' <summary>Length of the run.</summary>
        Public Property Length As Measure(Of UnitLength) = UnitLength.Zero
        ''' <summary>True when the tube size follows the flow.</summary>
        Public Property IsAutoSized As Boolean = True
        ''' <summary>True when the piping is drawn as a pipe network.</summary>
        Public Property IsPipeNetworkSR As Boolean
        ''' <summary>Head loss of the tubing.</summary>
        Public Property TubeHeadloss As Measure(Of UnitPressure) = UnitPressure.Zero
        ''' <summary>Equivalent length of the fittings.</summary>
        Public Property EquivalentLength As Measure(Of UnitLength) = UnitLength.Zero
        ''' <summary>Head loss of the fittings' equivalent length.</summary>
        Public Property EquivalentLengthHeadloss As Measure(Of UnitPressure) = UnitPressure.Zero
        ''' <summary>Head loss of the fittings.</summary>
        Public Property FittingHeadloss As Measure(Of UnitPressure) = UnitPressure.Zero
        ''' <summary>The fitting chosen.</summary>
        Public Property FittingSelectionInfo As New FittingSelectionInfo
        ''' <summary>Notes of the last calculation.</summary>
        Public Property DebugInfo As String = String.Empty

        ''' <summary>Tube, equivalent length and fitting head losses together.</summary>
        Public ReadOnly Property TotalHeadloss As Measure(Of UnitPressure)
            Get
                Return Nz(TubeHeadloss) + Nz(EquivalentLengthHeadloss) + Nz(FittingHeadloss)
            End Get
        End Property

        ''' <summary>A copy.</summary>
        Public Function Clone() As SupplyReturnInformation
            Dim c As SupplyReturnInformation = DirectCast(MemberwiseClone(), SupplyReturnInformation)
            c.FittingSelectionInfo = FittingSelectionInfo.Clone()
            Return c
        End Function

        ''' <summary>The information in a storage (SI values).</summary>
        Public Function SaveState() As Storage Implements IObjectState.SaveState
            Dim s As New Storage
            s.WriteValue("TubeTypeID", TubeTypeID)
            s.WriteValue("Length", Nz(Length).ConvertTo(UnitLength.Meters))
            s.WriteValue("IsAutoSized", IsAutoSized)
            s.WriteValue("IsPipeNetworkSR", IsPipeNetworkSR)
            s.WriteValue("TubeHeadloss", Nz(TubeHeadloss).ConvertTo(UnitPressure.kPa))
            s.WriteValue("EquivalentLength", Nz(EquivalentLength).ConvertTo(UnitLength.Meters))
            s.WriteValue("EquivalentLengthHeadloss", Nz(EquivalentLengthHeadloss).ConvertTo(UnitPressure.kPa))
            s.WriteValue("FittingHeadloss", Nz(FittingHeadloss).ConvertTo(UnitPressure.kPa))
            s.WriteValue("SelectionID", FittingSelectionInfo.SelectionID)
            s.WriteValue("ComponentIDs", String.Join("|", FittingSelectionInfo.ComponentIDs))
            s.WriteValue("FittingFamilyID", FittingSelectionInfo.FittingFamilyID)
            s.WriteValue("CustomComponents", String.Join("|", FittingSelectionInfo.CustomComponents))
            s.WriteValue("IsUserSelection", FittingSelectionInfo.IsUSerSelection)
            Return s
        End Function

        ''' <summary>Reads what SaveState wrote.</summary>
        Public Sub RestoreState(storage As Storage) Implements IObjectState.RestoreState
            TubeTypeID = storage.ReadString("TubeTypeID", String.Empty)
            Length = storage.ReadDouble("Length", 0) * UnitLength.Meters
            IsAutoSized = storage.ReadBoolean("IsAutoSized", True)
            IsPipeNetworkSR = storage.ReadBoolean("IsPipeNetworkSR")
            TubeHeadloss = storage.ReadDouble("TubeHeadloss", 0) * UnitPressure.kPa
            EquivalentLength = storage.ReadDouble("EquivalentLength", 0) * UnitLength.Meters
            EquivalentLengthHeadloss = storage.ReadDouble("EquivalentLengthHeadloss", 0) * UnitPressure.kPa
            FittingHeadloss = storage.ReadDouble("FittingHeadloss", 0) * UnitPressure.kPa
            FittingSelectionInfo = New FittingSelectionInfo
            FittingSelectionInfo.SetSelection(storage.ReadString("SelectionID", String.Empty), SplitIDs(storage.ReadString("ComponentIDs", String.Empty)),
                                              storage.ReadString("FittingFamilyID", String.Empty), SplitIDs(storage.ReadString("CustomComponents", String.Empty)),
                                              storage.ReadBoolean("IsUserSelection"))
        End Sub

        Private Shared Function SplitIDs(ByVal text As String) As String()
            Return text.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
        End Function

        Private Shared Function Nz(ByVal p As Measure(Of UnitPressure)) As Measure(Of UnitPressure)
            Return If(p, UnitPressure.Zero)
        End Function

        Private Shared Function Nz(ByVal l As Measure(Of UnitLength)) As Measure(Of UnitLength)
            Return If(l, UnitLength.Zero)
        End Function

    End Class

End Namespace
