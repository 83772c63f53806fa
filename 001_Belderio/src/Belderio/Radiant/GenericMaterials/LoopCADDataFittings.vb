' Reads the generic catalogue's fitting data from XML and answers which supply and return parts
' join a tube to a manifold inlet. LoadFittings gives each tube type a connection ID, builds the
' drawing's fittings and tees, and stores supply and return parts in m_SRParts. It also adds
' manifold, actuator, union and other parts, then sets each manifold type's inlet connection.
' GetSRFittingsSelections matches tube connections to that inlet through m_SRParts, so it gives
' useful results only after LoadFittings has run. Connections match only as equal strings, so
' every ID on both sides is built by ConnectionID.
Imports System.Globalization
Imports Belderio.Radiant.Fittings
Imports Belderio.Radiant.GenericMaterials.Radiant
Imports Belderio.Radiant.GenericMaterials.SupplyReturn
Imports Belderio.Radiant.SupplyReturn
Imports Belderio.Units

Namespace Belderio.Radiant.GenericMaterials

    Partial Public Class LoopCADData

#Region " Fields "
        ''' <summary>
        ''' Filled by LoadFittings and handed out as the same instance by SupplyReturnPlumbingData.
        ''' </summary>
        Private ReadOnly m_PlumbingData As New PlumbingData
        ''' <summary>
        ''' Supply and return parts read by LoadFittings, with one entry per size pair;
        ''' GetSRFittingsSelections searches them for paths to an inlet.
        ''' </summary>
        Private ReadOnly m_SRParts As New List(Of FittingComponent)
#End Region

#Region " Supply and return fittings "
        ''' <summary>
        ''' The supply and return tube types with the fittings that join them on the drawing.
        ''' </summary>
        Public ReadOnly Property SupplyReturnPlumbingData As PlumbingData Implements IProviderData.SupplyReturnPlumbingData
            Get
                Return m_PlumbingData
            End Get
        End Property

        ''' <summary>
        ''' The ways to join the tube type to the manifold's inlet, of the fitting family (any
        ''' family when empty): the direct connection when the tube takes the inlet's connection,
        ''' then single parts, then two parts in a row. Empty for a manifold of unknown inlet. The generic
        ''' catalogue has no project settings that narrow the choice.
        ''' </summary>
        Public Function GetSRFittingsSelections(ByVal manifoldSettings As ManifoldSettings, ByVal tubeType As TubeType, ByVal fittingFamilyID As String, ByVal projectSettings As Library.Storage) As IFittingSelectionCollection Implements IProviderData.GetSRFittingsSelections
            Dim result As New IFittingSelectionCollection
            ' A missing manifold or tube, or a manifold type not in m_ManifoldTypes, gives an
            ' empty collection rather than an error.
            If manifoldSettings Is Nothing OrElse tubeType Is Nothing OrElse Not m_ManifoldTypes.Contains(manifoldSettings.TypeID) Then Return result
            Dim inlet As FittingConnection = m_ManifoldTypes(manifoldSettings.TypeID).InletConnection
            If inlet Is Nothing Then Return result
            ' A part with an empty family fits every requested family, and an empty request
            ' accepts every part.
            Dim parts = m_SRParts.Where(Function(p) String.IsNullOrEmpty(fittingFamilyID) OrElse p.FittingFamilyID = String.Empty OrElse p.FittingFamilyID = fittingFamilyID).ToList()
            For Each tubeEnd As FittingConnection In tubeType.Connections
                ' A tube end equal to the inlet needs no part, so the selection has an empty parts
                ' array and keeps the requested family.
                If tubeEnd.ID = inlet.ID Then AddSelection(result, New FittingSelection(tubeType, fittingFamilyID, New FittingComponent() {}))
            Next
            For Each tubeEnd As FittingConnection In tubeType.Connections
                ' Single parts qualify when OtherEnd, given the tube's connection, yields the
                ' inlet's ID.
                For Each p In parts.Where(Function(c) c.OtherEnd(tubeEnd.ID) = inlet.ID)
                    AddSelection(result, New FittingSelection(tubeType, FamilyOf(p, Nothing), {p}))
                Next
            Next
            For Each tubeEnd As FittingConnection In tubeType.Connections
                For Each p In parts
                    Dim other As String = p.OtherEnd(tubeEnd.ID)
                    ' Nothing means the part does not take this tube end. A part that already
                    ' reaches the inlet was added in the single-part pass.
                    If other Is Nothing OrElse other = inlet.ID Then Continue For
                    For Each q In parts
                        ' The second part must be a different object, so one part is never paired
                        ' with itself.
                        If q IsNot p AndAlso q.OtherEnd(other) = inlet.ID Then AddSelection(result, New FittingSelection(tubeType, FamilyOf(p, q), {p, q}))
                    Next
                Next
            Next
            Return result
        End Function

        ''' <summary>
        ''' True when the fitting family's group is the fitting group of the tube type's family.
        ''' </summary>
        Public Function IsFittingFamilyCompatibleWithTubeType(ByVal fittingFamilyID As String, ByVal tubeTypeID As String) As Boolean Implements IProviderData.IsFittingFamilyCompatibleWithTubeType
            If Not m_ComponentsData.FittingFamilies.Contains(fittingFamilyID) OrElse Not m_AllTubeTypes.Contains(tubeTypeID) Then Return False
            ' Unknown family or tube IDs give False instead of throwing on the keyed lookups.
            Return m_ComponentsData.FittingFamilies(fittingFamilyID).FittingGroupID = m_AllTubeTypes(tubeTypeID).TubeTypeFamily.FittingGroup.ID
        End Function

        Private Shared Sub AddSelection(ByVal list As IFittingSelectionCollection, ByVal s As FittingSelection)
            ' Selections are deduplicated by ID and the first one added wins. That keeps the order
            ' direct, then single, then pair.
            If Not list.Contains(s.ID) Then list.Add(s)
        End Sub

        Private Shared Function FamilyOf(ByVal p As FittingComponent, ByVal q As FittingComponent) As String
            ' The first part's family is used unless it is empty and there is a second part. For
            ' example, p with "" and q with "X" gives "X".
            If p.FittingFamilyID <> String.Empty OrElse q Is Nothing Then Return p.FittingFamilyID
            Return q.FittingFamilyID
        End Function
#End Region

#Region " Reading "
        ''' <summary>The connection of the kind (PEX, NPT ...) and size, such as "NPT 1-1/4".</summary>
        Friend Shared Function ConnectionID(ByVal kind As String, ByVal size As NominalPipeSize) As String
            ' Trailing inch marks are stripped from the size text, so a size whose text is 1-1/4"
            ' with kind NPT gives "NPT 1-1/4".
            Return kind & " " & size.Text.TrimEnd(""""c)
        End Function

        Private Shared Function ParseConnection(ByVal text As String) As FittingConnection
            ' Splits at the first space. Text with no space makes IndexOf return -1, and Substring
            ' then throws. The ID is rebuilt through ConnectionID so it matches IDs built from the
            ' tube side.
            Dim i As Integer = text.IndexOf(" "c)
            Dim id As String = ConnectionID(text.Substring(0, i), NominalPipeSize.Parse(text.Substring(i + 1)))
            Return New FittingConnection(id, id)
        End Function

        Private Shared Function Sizes(ByVal text As String) As NominalPipeSize()
            ' Each space-separated token is parsed as one size, and repeated spaces are ignored.
            Return text.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) NominalPipeSize.Parse(s)).ToArray()
        End Function

        Private Shared Function Numbers(ByVal text As String) As Double()
            ' Invariant culture makes a decimal point parse the same on every system locale.
            Return text.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) Double.Parse(s, CultureInfo.InvariantCulture)).ToArray()
        End Function

        ''' <summary>
        ''' Reads the fitting families, the drawing's fittings (each end gets half the fitting's
        ''' equivalent length, a tee's branch the branch length of its size), the supply and
        ''' return parts and the manifolds' inlets, and gives each tube its connection.
        ''' </summary>
        Private Sub LoadFittings(ByVal data As XElement)
            ' Each tube's connection uses its fitting group ID and nominal size, the same inputs
            ' fitting ends use with family.FittingGroupID, so the strings compare equal.
            For Each t As TubeType In m_AllTubeTypes
                Dim id As String = ConnectionID(t.TubeTypeFamily.FittingGroup.ID, t.NominalSize)
                t.Connections.Add(New FittingConnection(id, id))
            Next
            m_PlumbingData.TubeTypes.Add(m_SRTubeTypes)
            For Each e In data.<FittingFamilies>.<FittingFamily>
                m_ComponentsData.FittingFamilies.Add(New FittingFamily(e.@id, e.@text, e.@group))
            Next
            For Each e In data.<Fittings>.<Fitting>
                Dim family As FittingFamily = m_ComponentsData.FittingFamilies(e.@family)
                Dim kind = CType([Enum].Parse(GetType(Fitting.FittingKind), e.@kind), Fitting.FittingKind)
                Dim s As NominalPipeSize() = Sizes(e.@sizes)
                Dim eq As Double() = Numbers(e.@eqLength)
                ' Without branchEqLength, the branch lengths reuse the run lengths for each size.
                Dim branchEq As Double() = If(e.@branchEqLength Is Nothing, eq, Numbers(e.@branchEqLength))
                For i As Integer = 0 To s.Length - 1
                    ' Reducing fittings pair size i with every index j from 0 to i, including i
                    ' itself. With three sizes that gives 1+2+3 = 6 fittings. Otherwise one
                    ' fitting is made per size, with both ends at size i.
                    For j As Integer = 0 To If(e.@reducing = "true", i, 0)
                        Dim other As Integer = If(e.@reducing = "true", j, i)
                        ' eqLength holds one value per size, in feet. Each end gets half, so 2 ft
                        ' gives 1 ft per end.
                        Dim endA As New FittingEnd(ConnectionID(family.FittingGroupID, s(i)), eq(i) / 2 * UnitLength.Feet)
                        Dim sizeText As String = s(i).Text & " x " & s(other).Text
                        Dim f As Fitting
                        If kind = Fitting.FittingKind.Tee Then
                            ' Both run ends take half of eq(i), but the branch takes the whole
                            ' branchEq(other), not halved.
                            f = New Tee(String.Empty, family.ID, endA, New FittingEnd(endA.ConnectionID, eq(i) / 2 * UnitLength.Feet),
                                        New FittingEnd(ConnectionID(family.FittingGroupID, s(other)), branchEq(other) * UnitLength.Feet))
                            sizeText = s(i).Text & " x " & s(i).Text & " x " & s(other).Text
                        Else
                            f = New Fitting(String.Empty, kind, family.ID, endA, New FittingEnd(ConnectionID(family.FittingGroupID, s(other)), eq(other) / 2 * UnitLength.Feet))
                        End If
                        ' The ID is family_kind+angle_sizes with spaces removed. For example, a
                        ' Tee with sizes 1 and 3/4 gives family_Tee_1x1x3/4.
                        f.ID = family.ID & "_" & e.@kind & If(e.@angle, String.Empty) & "_" & sizeText.Replace(" ", String.Empty)
                        ' A missing angle is stored as 0.
                        f.Angle = If(e.@angle Is Nothing, 0, Double.Parse(e.@angle, CultureInfo.InvariantCulture))
                        f.SizeText = sizeText
                        f.Description = family.Text & ", " & e.@text & " " & sizeText
                        f.Component = New Quotation.Component With {.ID = f.ID, .PartNumber = f.ID, .Description = f.Description}
                        m_ComponentsData.AddToFolder("Fittings/" & family.Text, f.Component)
                        ' Tees and other fittings go to separate lists in the plumbing data.
                        If kind = Fitting.FittingKind.Tee Then m_PlumbingData.Tees.Add(CType(f, Tee)) Else m_PlumbingData.Fittings.Add(f)
                    Next
                Next
            Next
            For Each e In data.<SupplyReturnParts>.<Part>
                Dim s As NominalPipeSize() = Sizes(e.@sizes)
                ' Without bSizes, the B end uses the same size list as the A end.
                Dim b As NominalPipeSize() = If(e.@bSizes Is Nothing, s, Sizes(e.@bSizes))
                For i As Integer = 0 To s.Length - 1
                    ' Reducing parts use only j less than i, so the same-size pair is left out and
                    ' the first size yields none. Three sizes give 0+1+2 = 3 parts.
                    For Each j As Integer In If(e.@reducing = "true", Enumerable.Range(0, i), {i})
                        Dim p As New FittingComponent With {.FittingFamilyID = e.@family, .KFactor = Double.Parse(e.@k, CultureInfo.InvariantCulture),
                            .ConnectionA = ConnectionID(e.@a, s(i)), .ConnectionB = ConnectionID(e.@b, b(j))}
                        p.Description = e.@text & " " & s(i).Text & " x " & b(j).Text
                        ' Spaces are removed from the sizes, so the ID looks like id_1x3/4.
                        p.ID = e.@id & "_" & (s(i).Text & "x" & b(j).Text).Replace(" ", String.Empty)
                        p.PartNumber = p.ID
                        m_SRParts.Add(p)
                        m_ComponentsData.AddToFolder("Supply and return fittings", p)
                    Next
                Next
            Next
            ' Set only after all supply and return parts are read.
            m_ComponentsData.HasSupplyReturnFittings = m_SRParts.Count > 0
            Dim parts As GenericComponenData = m_ComponentsData
            For Each e In data.<Parts>.Elements()
                Select Case e.Name.LocalName
                    Case "ManifoldPart"
                        ' anyPorts gives one entry with count 1000, which leaves the port suffix
                        ' off the ID and description. Otherwise there is one entry per port count
                        ' from minPorts to maxPorts, so 2 to 4 gives M-2, M-3 and M-4.
                        Dim counts As IEnumerable(Of Integer) = If(e.@anyPorts = "true", {1000}, Enumerable.Range(CInt(e.@minPorts), CInt(e.@maxPorts) - CInt(e.@minPorts) + 1))
                        For Each n As Integer In counts
                            Dim m As New Radiant.Components.GenericManifoldComponent With {.ManifoldTypeID = e.@manifold, .MaxNumCircuits = n,
                                .ID = e.@manifold & If(n = 1000, String.Empty, "-" & n.ToString()), .Description = e.@text & If(n = 1000, String.Empty, ", " & n.ToString() & " ports")}
                            m.PartNumber = m.ID
                            parts.Manifolds.Add(m)
                            m_ComponentsData.AddToFolder("Manifolds", m)
                        Next
                    Case "Actuator"
                        Dim a As New Radiant.Components.ActuatorComponent With {.ID = e.@id, .PartNumber = e.@id, .Description = e.@text, .IsDefault = e.@default = "true"}
                        parts.Actuators.Add(a)
                        m_ComponentsData.AddToFolder("Actuators", a)
                    Case "Union"
                        ' Both ends of a union get the same connection in its family's fitting
                        ' group, sized from each listed size.
                        Dim group As String = m_ComponentsData.FittingFamilies(e.@family).FittingGroupID
                        For Each size In Sizes(e.@sizes)
                            Dim u As New FittingComponent With {.FittingFamilyID = e.@family, .KFactor = Double.Parse(e.@k, CultureInfo.InvariantCulture),
                                .ConnectionA = ConnectionID(group, size), .ConnectionB = ConnectionID(group, size), .Description = e.@text & " " & size.Text}
                            u.ID = "UNION_" & e.@family & "_" & size.Text.Replace(" ", String.Empty)
                            u.PartNumber = u.ID
                            parts.Fittings.Add(u)
                            m_ComponentsData.AddToFolder("Fittings/Repair couplings", u)
                        Next
                    Case Else
                        ' Unrecognised part elements become plain quotation components in the
                        ' Other folder.
                        m_ComponentsData.AddToFolder("Other", New Quotation.Component With {.ID = e.@id, .PartNumber = e.@id, .Description = e.@text})
                End Select
            Next
            ' Only types with an inlet attribute are set. Others keep their inlet, and if it is
            ' Nothing, GetSRFittingsSelections returns an empty result.
            For Each e In data.<ManifoldTypes>.<ManifoldType>
                If e.@inlet IsNot Nothing Then m_ManifoldTypes(e.@id).InletConnection = ParseConnection(e.@inlet)
            Next
        End Sub
#End Region

    End Class

End Namespace
