' Provides a supply/return pipe drawing tool built on DrawPipeOperation, fixed to the
' Heating_Supply_Return domain. Snow-melt projects draw flex (spline) pipes at world height 0;
' other projects draw polylines at the current floor's elevation. Current-floor manifold
' connectors become extra snap and termination points, and finished pipes are auto-sized.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Geometry
Imports Belderio.CAD.Viewer
Imports Belderio.Radiant
Imports Belderio.Radiant.Loads

''' <summary>
''' Generic tool to create a pipeCollection
''' </summary>
Public Class DrawSnowMeltSupplyReturnPipeOperation
    Inherits DrawPipeOperation

    Sub New(ByVal tubeFamilyID As String, ByVal tubeTypeID As String)
        ' The base constructor runs SetupSnap, so the override below executes before m_FlexPipe is
        ' assigned.
        MyBase.New(ConnectorSystemDomain.Heating_Supply_Return, tubeFamilyID, tubeTypeID)

        If App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
            m_FlexPipe = True
        Else
            m_FlexPipe = False
        End If

    End Sub
    Public Overrides Function ToolWindow() As Control
        Return Nothing
    End Function
    Protected Overrides Sub Finish()
        ' Must be set before MyBase.Finish, which copies m_AutoSize onto the new pipe.
        m_AutoSize = True
        MyBase.Finish()
    End Sub
    Protected Overrides Sub SetupSnap()
        MyBase.SetupSnap()

        'Add connectors to the snap data to start the pipeCollection on a connector
        For Each manifold In App.AW.CurrentDocument.CurrentFloorplan.Manifolds
            For Each connector In manifold.Connectors

                ' Unlike the base pass, every manifold connector is added here without filtering
                ' by domain.
                m_SnapData.TerminationPoints.Add(connector.Point)
                m_SnapData.SnapPoints.Add(connector.Point)
            Next
        Next
    End Sub

    Public Overrides ReadOnly Property CurrentHeightWorld As Double
        Get
            ' Any exception while reading the document falls back to height 0.
            Try
                'for intial snowmelt design return 0
                'for all other world height is elevation
                If App.AW.CurrentDocument.RadiantDesignDefaults.IsSnowMeltProject Then
                    Return 0
                Else
                    Return App.AW.CurrentDocument.CurrentFloorplan.ElevationWorld
                End If
            Catch
                Return 0
            End Try
        End Get
    End Property

End Class
