' Part of the stand-in for the DWG background reader: what reading a background drawing
' tells. DWG entities are not read here, so a drawing reads as empty; its extents are those
' of what was read.

Namespace Belderio.CAD.AutoCAD

    ''' <summary>What was read from a background drawing file.</summary>
    Public Class DWGInfo

#Region "Variables"
        Private m_fileName As String
        Private m_version As String
        Private m_extents As RectangleF
#End Region

        ''' <summary>The file, its DWG version code (AC1015 ...) and the extents of its entities.</summary>
        Public Sub New(ByVal fileName As String, ByVal version As String, ByVal extents As RectangleF)
            m_fileName = fileName
            m_version = version
            m_extents = extents
        End Sub

        ''' <summary>The file read.</summary>
        Public ReadOnly Property FileName() As String
            Get
                Return m_fileName
            End Get
        End Property

        ''' <summary>The DWG version code from the file's first six bytes.</summary>
        Public ReadOnly Property Version() As String
            Get
                Return m_version
            End Get
        End Property

        ''' <summary>The rectangle holding the entities read, in drawing units.</summary>
        Public ReadOnly Property Extents() As RectangleF
            Get
                Return m_extents
            End Get
        End Property
    End Class

End Namespace
