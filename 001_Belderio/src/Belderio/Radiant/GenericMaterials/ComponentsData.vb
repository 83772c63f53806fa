Imports Belderio.Radiant.SupplyReturn
Imports Belderio.Quotation
Imports Belderio.Radiant.GenericMaterials.Radiant.Components

Namespace Belderio.Radiant.GenericMaterials

    ''' <summary>
    ''' The tubing sold as parts: coils circuits are cut from, straight lengths and tubing sold by
    ''' the unit length.
    ''' </summary>
    Public Class TubingComponentsData

        ''' <summary>Coils.</summary>
        Public ReadOnly Property Coils As New TubingCoilComponentCollection

        ''' <summary>Straight lengths.</summary>
        Public ReadOnly Property StraightLengths As New TubingCoilComponentCollection

        ''' <summary>Tubing sold by the unit length (the length is one unit).</summary>
        Public ReadOnly Property PerUnitLengthCoilTubing As New TubingCoilComponentCollection

    End Class

    ''' <summary>
    ''' The parts of a catalogue: all components and the tubing among them.
    ''' </summary>
    Public Class ComponentsData

        ''' <summary>Every component, with its folders.</summary>
        Public ReadOnly Property Components As New FolderedComponentCollection

        ''' <summary>The top folders of the catalogue.</summary>
        Public ReadOnly Property Folders As ComponentFolderCollection
            Get
                Return Components.Folders
            End Get
        End Property

        ''' <summary>Every folder, each before its subfolders.</summary>
        Public ReadOnly Property AllFolders As ComponentFolderCollection
            Get
                Dim result As New ComponentFolderCollection
                For Each f As ComponentFolder In Folders
                    f.AddWithSubFolders(result)
                Next
                Return result
            End Get
        End Property

        ''' <summary>The pictures of the parts.</summary>
        Public ReadOnly Property MediaProvider As New MediaProvider

        ''' <summary>The fitting families of the catalogue.</summary>
        Public ReadOnly Property FittingFamilies As New FittingFamilyCollection

        ''' <summary>The fitting families of the fitting group.</summary>
        Public Function FittingFamiliesForGroup(ByVal fittingGroupID As String) As FittingFamilyCollection
            Return FittingFamilies.QueryByGroup(fittingGroupID)
        End Function

        ''' <summary>Adds the component to the components and to the folder of the path (folders split by /).</summary>
        Public Sub AddToFolder(ByVal folderPath As String, ByVal component As Component)
            component.Source = ID
            Components.Add(component)
            Components.GetFolder(folderPath).ComponentIDs.Add(component.ID)
        End Sub

        ''' <summary>The tubing parts by kind.</summary>
        Public ReadOnly Property TubingData As New TubingComponentsData

        ''' <summary>True when the catalogue has fittings for supply and return piping.</summary>
        Public Property HasSupplyReturnFittings As Boolean

        ''' <summary>The coils circuits are cut from.</summary>
        Public ReadOnly Property TubeCoils As TubingCoilComponentCollection
            Get
                Return TubingData.Coils
            End Get
        End Property

        ''' <summary>True when straight lengths of tubing are sold.</summary>
        Public ReadOnly Property HasStraightLengths As Boolean
            Get
                Return TubingData.StraightLengths.Count > 0
            End Get
        End Property

        ''' <summary>Coils and straight lengths together.</summary>
        Public ReadOnly Property TubeCoilsWithStraightLengths As TubingCoilComponentCollection
            Get
                Dim result As New TubingCoilComponentCollection
                For Each c As TubingCoilComponent In TubingData.Coils
                    result.Add(c)
                Next
                For Each c As TubingCoilComponent In TubingData.StraightLengths
                    If Not result.Contains(c.ID) Then result.Add(c)
                Next
                Return result
            End Get
        End Property

        ''' <summary>Adds a tubing part of the kind (coil, straight or perUnit) to its list and to the components.</summary>
        Public Sub AddTubing(ByVal kind As String, ByVal part As TubingCoilComponent)
            Select Case kind
                Case "straight"
                    TubingData.StraightLengths.Add(part)
                    AddToFolder("Tubing/Straight lengths", part)
                Case "perUnit"
                    part.IsPerUnitLengthComponent = True
                    TubingData.PerUnitLengthCoilTubing.Add(part)
                    AddToFolder("Tubing/By length", part)
                Case "coil"
                    TubingData.Coils.Add(part)
                    AddToFolder("Tubing/Coils", part)
                Case Else
                    Throw New ArgumentException("Unknown kind of tubing part: " & kind, "kind")
            End Select
        End Sub

    End Class

End Namespace
