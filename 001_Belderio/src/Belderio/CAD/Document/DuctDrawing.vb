Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry

Namespace Belderio.CAD.Document

    Partial Public Class FloorplanDrawing

        Private m_FloorplanDuctOutlines As New List(Of FloorplanDrawing)

        ''' <summary>The pipes or ducts of the floorplan drawn in the given system (ducts for Ducting).</summary>
        Public Function GetPathEntities(ByVal domain As ConnectorSystemDomain) As PathEntityCollection
            Dim result As New PathEntityCollection
            For Each e In Entities.OfType(Of PathEntityBase)()
                Dim d = TryCast(e, AirDuct)
                If d IsNot Nothing Then
                    If d.Domain = domain Then result.Add(d)
                Else
                    Dim p = TryCast(e, Pipe)
                    If p IsNot Nothing AndAlso p.Domain = domain Then result.Add(p)
                End If
            Next
            Return result
        End Function

        ''' <summary>The other floorplans whose outlines are shown under this one while ducts are designed.</summary>
        Public ReadOnly Property FloorplanDuctOutlines As List(Of FloorplanDrawing)
            Get
                If m_FloorplanDuctOutlines Is Nothing Then m_FloorplanDuctOutlines = New List(Of FloorplanDrawing)
                Return m_FloorplanDuctOutlines
            End Get
        End Property

    End Class

    Partial Public Class PathEntityCollection

        ''' <summary>The paths that pass within the tolerance (world units) of the point on the plan (heights ignored).</summary>
        Public Function FindEntitiesAtPoint2D(ByVal p As PointG, Optional ByVal tolerance As Double = 1.0) As PathEntityCollection
            Dim result As New PathEntityCollection
            For Each e In Me
                If DistanceToPath(p, e.Path.Tesselate()) <= tolerance Then result.Add(e)
            Next
            Return result
        End Function

    End Class

    Partial Public Class DuctDefaults

        ''' <summary>Duct defaults of no document (a copy being edited).</summary>
        Public Sub New()
            m_Document = Nothing
        End Sub

    End Class

    Partial Public Class SupplyAirGrill

        ''' <summary>A new supply grill to place: the size of the last supply grill of the document, else the usual size.</summary>
        Public Shared Function DefaultGrill(ByVal document As CADDocument) As SupplyAirGrill
            Dim grill As New SupplyAirGrill
            CopyLastSize(document, grill)
            Return grill
        End Function

    End Class

    Partial Public Class ReturnAirGrill

        ''' <summary>A new return grill to place: the size of the last return grill of the document, else the usual size.</summary>
        Public Shared Function DefaultGrill(ByVal document As CADDocument) As ReturnAirGrill
            Dim grill As New ReturnAirGrill
            CopyLastSize(document, grill)
            Return grill
        End Function

    End Class

    Partial Public Class AirGrill

        ''' <summary>Gives grill the face size of the last grill of its kind in the document.</summary>
        Protected Shared Sub CopyLastSize(ByVal document As CADDocument, ByVal grill As AirGrill)
            If document Is Nothing Then Return
            Dim last = document.Floorplans.SelectMany(Function(fp) fp.Entities.OfType(Of AirGrill)()).LastOrDefault(Function(g) g.GetType() Is grill.GetType())
            If last Is Nothing Then Return
            grill.RawWidth = last.RawWidth
            grill.RawLength = last.RawLength
        End Sub

    End Class

End Namespace

Namespace Belderio.CAD.Document.DrawingEntities

    Partial Public Class DuctRiser

        Private m_GhostDocument As CADDocument

        ''' <summary>
        ''' The document of the riser's drawing; a riser not yet placed (a copy being dragged) takes
        ''' the document it is drawn for.
        ''' </summary>
        Public Shadows Property Document As CADDocument
            Get
                If ParentDrawing IsNot Nothing Then Return ParentDrawing.Document
                Return m_GhostDocument
            End Get
            Set(value As CADDocument)
                m_GhostDocument = value
            End Set
        End Property

    End Class

End Namespace
