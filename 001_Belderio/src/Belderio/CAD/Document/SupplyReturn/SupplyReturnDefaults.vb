Namespace Belderio.CAD.Document.SupplyReturn

    ''' <summary>The defaults of the supply and return piping between source and manifolds.</summary>
    <Serializable()>
    Public Class SupplyReturnDefaults
        Inherits CADObjectBase

        Private m_SRTubeFamilyID As String = ""
        Private m_IncludeStraightLengths As Boolean = True
        Private m_SRPipeFactor As Double = 1.0
        Private m_SRFittingFamilyPrefs As New Radiant.SupplyReturn.FittingGroupFittingFamilyKeyCollection
        Private m_SRDrawingFittingFamilyPrefs As New Radiant.SupplyReturn.FittingGroupFittingFamilyKeyCollection

        ''' <summary>Supply and return defaults belong to the radiant defaults, not to a document directly.</summary>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>The tube family the supply and return pipes are made of (its ID).</summary>
        Public Property SRTubeFamilyID As String
            Get
                Return m_SRTubeFamilyID
            End Get
            Set(value As String)
                m_SRTubeFamilyID = value
            End Set
        End Property

        ''' <summary>Whether straight pipe lengths are listed in the materials.</summary>
        Public Property IncludeStraightLengths As Boolean
            Get
                Return m_IncludeStraightLengths
            End Get
            Set(value As Boolean)
                m_IncludeStraightLengths = value
            End Set
        End Property

        ''' <summary>The factor drawn pipe lengths are multiplied by for the materials (fittings, waste).</summary>
        Public Property SRPipeFactor As Double
            Get
                Return m_SRPipeFactor
            End Get
            Set(value As Double)
                m_SRPipeFactor = value
            End Set
        End Property

        ''' <summary>The preferred fitting family of each fitting group for the supply and return materials.</summary>
        Public Property SRFittingFamilyPrefs As Radiant.SupplyReturn.FittingGroupFittingFamilyKeyCollection
            Get
                Return m_SRFittingFamilyPrefs
            End Get
            Set(value As Radiant.SupplyReturn.FittingGroupFittingFamilyKeyCollection)
                m_SRFittingFamilyPrefs = value
            End Set
        End Property

        ''' <summary>The preferred fitting family of each fitting group for the drawn supply and return pipes.</summary>
        Public Property SRDrawingFittingFamilyPrefs As Radiant.SupplyReturn.FittingGroupFittingFamilyKeyCollection
            Get
                Return m_SRDrawingFittingFamilyPrefs
            End Get
            Set(value As Radiant.SupplyReturn.FittingGroupFittingFamilyKeyCollection)
                m_SRDrawingFittingFamilyPrefs = value
            End Set
        End Property

    End Class

End Namespace
