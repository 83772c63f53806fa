Namespace Belderio.CAD.Document

    ''' <summary>The forced-air defaults of a project: grill layout and general duct values, and the Manual D fitting and flex duct defaults.</summary>
    <Serializable()>
    Public Class DuctDefaults
        Inherits CADObjectBase

        Private m_Document As CADDocument
        Private m_Generic As New Duct.GeneralDuctDefaults
        Private m_ManualD As New Duct.ManualD.Fittings.Defaults.ManualDDuctDefaults

        ''' <summary>Makes the duct defaults of a document.</summary>
        Public Sub New(ByVal document As CADDocument)
            m_Document = document
        End Sub

        ''' <summary>The document the defaults belong to.</summary>
        Public Overrides ReadOnly Property Document As CADDocument
            Get
                Return m_Document
            End Get
        End Property

        ''' <summary>The general duct defaults (grill layout ...).</summary>
        Public ReadOnly Property Generic As Duct.GeneralDuctDefaults
            Get
                Return m_Generic
            End Get
        End Property

        ''' <summary>The Manual D defaults (fittings, flex duct).</summary>
        Public ReadOnly Property ManualD As Duct.ManualD.Fittings.Defaults.ManualDDuctDefaults
            Get
                Return m_ManualD
            End Get
        End Property

    End Class

End Namespace
