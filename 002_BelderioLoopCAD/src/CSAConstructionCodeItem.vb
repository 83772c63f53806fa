Imports System.Collections.ObjectModel

''' <summary>
''' One entry of the CSA construction legend: the code the report tables use for a construction,
''' its CSA code, its description, its options and, for foundations, the picture of the foundation.
''' </summary>
Public Class CSAConstructionCodeItem

#Region "Fields"
    Private m_ConstructionCode As String
    Private m_CSACode As String
    Private m_Description As String
    Private m_Options As String
    Private m_Picture As Image
#End Region

#Region "Constructors"
    ''' <summary>The entry of a construction of the project's legend; its options are its R value.</summary>
    Public Sub New(ByVal item As ConstructionCodeItemCollection.ConstructionCodeItem)
        m_ConstructionCode = item.ConstructionCode
        Dim construction = TryCast(item.Construction, Belderio.HeatLoss.BuildingConstruction)
        m_CSACode = If(construction Is Nothing, String.Empty, construction.Code)
        m_Description = item.Description
        m_Options = If(String.IsNullOrEmpty(item.RV), String.Empty, "R-Value: " & item.RV)
    End Sub

    ''' <summary>The entry of a foundation, with its CSA code, settings and picture.</summary>
    Public Sub New(ByVal foundation As CSAFoundationSummary)
        m_ConstructionCode = foundation.CodeItem
        m_CSACode = foundation.CSACode
        m_Description = foundation.Description
        m_Options = foundation.Options
        m_Picture = foundation.Picture
    End Sub
#End Region

#Region "Properties"
    ''' <summary>The code the report tables show for the construction (C1, C2 ...).</summary>
    Public ReadOnly Property ConstructionCode As String
        Get
            Return m_ConstructionCode
        End Get
    End Property

    ''' <summary>The construction's code in CSA F280; empty when it has none.</summary>
    Public ReadOnly Property CSACode As String
        Get
            Return m_CSACode
        End Get
    End Property

    ''' <summary>The construction's description.</summary>
    Public ReadOnly Property Description As String
        Get
            Return m_Description
        End Get
    End Property

    ''' <summary>The construction's options, one a line.</summary>
    Public ReadOnly Property Options As String
        Get
            Return m_Options
        End Get
    End Property

    ''' <summary>The picture of a foundation; Nothing for other constructions.</summary>
    Public ReadOnly Property Picture As Image
        Get
            Return m_Picture
        End Get
    End Property
#End Region

End Class

''' <summary>The CSA construction legend: one entry a construction or foundation, in the order given.</summary>
Public Class CSAConstructionCodeItemCollection
    Inherits Collection(Of CSAConstructionCodeItem)

    ''' <summary>The legend of the project's constructions.</summary>
    Public Sub New(ByVal constructions As ConstructionCodeItemCollection)
        For Each entry In constructions
            Add(New CSAConstructionCodeItem(entry))
        Next
    End Sub

    ''' <summary>The legend of foundations.</summary>
    Public Sub New(ByVal foundations As CSAFoundationSummaryCollection)
        For Each foundation In foundations
            Add(New CSAConstructionCodeItem(foundation))
        Next
    End Sub

End Class
