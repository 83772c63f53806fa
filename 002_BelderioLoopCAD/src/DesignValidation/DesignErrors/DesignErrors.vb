' Defines design-rule findings for missing piping fittings, mixed dual/single piping, rooms not
' assigned to manifolds, and excessive downward loss in snow melt areas and room panels. Each
' class is built by its matching rule. The rule passes in itself and the drawing object concerned,
' and the constructor fills the inherited fields for severity, name, description, solution text,
' entity and sometimes location. Every severity set here is Warning and every help context ID is
' 0. The GetSolutions overrides return a new empty collection, so the text fields are the only
' guidance these classes supply.
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Geometry
Imports Belderio.LoopCAD.DesignValidation.DesignRules
Imports Belderio.Radiant.Construction.Roofs

Namespace DesignValidation.DesignErrors

    Public Class SRDFittingNotFoundError

        Inherits DesignErrorSimpleTextSolution
        ''' <summary>
        ''' Rule that created this error, as passed to the constructor.
        ''' </summary>
        Private m_SRDFittingNotFoundRule As SRDFittingNotFoundRule
        Public Sub New(ByVal rule As SRDFittingNotFoundRule, ByVal node As PathNetworkNode, ByVal lcPipe As Pipe)
            Me.m_SRDFittingNotFoundRule = rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Name = "Fitting Not Found."
            ' The fitting wording comes from the node rather than the pipe, so the message names
            ' the fitting required at that junction.
            Me.m_Description = "The required " & node.CustomFittingDescription & " fitting was not found. One will need to be added manually."
            Me.m_SolutionDescription = "Right-click on a pipe to manually adjust the pipe sizes to a configuration supported by an available fitting."
            Me.m_Entity = lcPipe

            ' The pipe is the flagged entity, but the location is the node's point. The reported
            ' position is therefore the junction itself, not a point derived from the pipe.
            Me.m_Location = node.Point
        End Sub

        ''' <summary>
        ''' Returns a new, empty collection on each call, so no automatic solution is built.
        ''' </summary>
        Public Overrides Function [GetSolutions]() As DesignSolutionCollection

            Dim solutions As New DesignSolutionCollection

            Return solutions

        End Function

    End Class

    Public Class MixedDualSingleSRPipingError

        Inherits DesignErrorSimpleTextSolution

        Private m_MixedDualSingleSRPipingRule As MixedDualSingleSRPipingRule

        ''' <summary>
        ''' The location is supplied by the caller rather than taken from the pipe, so the error
        ''' points at the connection where the mix was detected.
        ''' </summary>
        Public Sub New(ByVal Rule As MixedDualSingleSRPipingRule, lcPipe As Pipe, pointLocation As PointG)
            Me.m_MixedDualSingleSRPipingRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Name = "Mixed Dual/Single Piping."
            Me.m_Description = "There is mixed dual/single tubing at a connection."
            Me.m_Entity = lcPipe
            Me.m_SolutionDescription = "Change all pipes at the connection to either a dual or single pipe type."
            Me.m_Location = pointLocation
        End Sub

        ''' <summary>
        ''' No automatic solutions; a fresh empty collection is returned each time.
        ''' </summary>
        Public Overrides Function [GetSolutions]() As DesignSolutionCollection

            Dim solutions As New DesignSolutionCollection

            Return solutions

        End Function
    End Class


    ''' <summary>
    ''' Project-level warning. The constructor assigns no entity and no location, so this error is
    ''' not attached to a drawing object here.
    ''' </summary>
    Public Class QDNoManifoldsError

        Inherits DesignError
        Private m_QDNoManifoldsRule As QDNoManifoldsRule

#Region "Quick Design Planning"
        Private Const strDescription As String = "There are radiant heated rooms not assigned to manifolds. Flow and load data for the project will not be accurate"
        Private Const strName As String = "No Manifolds"
        Private Const strSolutionName As String = "Go back to the drawing and make sure all radiant heated rooms have been assigned to manifolds."
#End Region

        Public Sub New(ByVal Rule As QDNoManifoldsRule)
            Me.m_QDNoManifoldsRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Name = strName
            Me.m_Description = strDescription

        End Sub

    End Class


    Public Class SnowMeltBacklossError

        Inherits DesignErrorSimpleTextSolution
        Private m_SnowMeltBacklossRule As SnowMeltBacklossRule

        ''' <summary>
        ''' These texts are shared by both constructors. strDescription begins with a space because
        ''' the area name is prefixed to it; an area named Driveway gives "Driveway has excessive
        ''' downward loss...".
        ''' </summary>
        Private Const strName = "Excessive Snow Melt Downward Loss"
        Private Const strDescription = " has excessive downward loss.  The water temperature calculations are not valid when the downward losses (or back losses) exceed the required upward load. This can occur when inadequate, or no insulation is specified under the panel.   It is recommended that adequate insulation be added to radiant panels"
        Private Const strSolutionDescription = "The downward loss of the snow melt area can be reduced by adding adequate insulation under the panel."


        ''' <summary>
        ''' Overload for a drawn snow melt area, which is itself the flagged entity.
        ''' </summary>
        Public Sub New(ByVal Rule As SnowMeltBacklossRule, ByVal SnowMelt As SnowMeltArea)
            Me.m_SnowMeltBacklossRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Name = strName
            Me.m_Description = SnowMelt.Name & strDescription
            Me.m_SolutionDescription = strSolutionDescription
            ' The solution name reuses the error name.
            Me.m_SolutionName = strName
            Me.m_Entity = SnowMelt
        End Sub
        ''' <summary>
        ''' Overload for the ML snow melt area; its entity is taken from SourceObject rather than
        ''' from the area itself.
        ''' </summary>
        Public Sub New(ByVal Rule As SnowMeltBacklossRule, ByVal SnowMelt As Radiant.GenericMaterials.MLFramework.MLSnowMeltArea)
            Me.m_SnowMeltBacklossRule = Rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Name = strName
            Me.m_Description = SnowMelt.Name & strDescription
            Me.m_SolutionDescription = strSolutionDescription
            Me.m_SolutionName = strName
            ' When SourceObject is Nothing, the error carries no entity. When SourceObject is
            ' present it must be a CADEntity, because CType raises InvalidCastException otherwise.
            If Not SnowMelt.SourceObject Is Nothing Then
                Me.m_Entity = CType(SnowMelt.SourceObject, CADEntity)
            End If
        End Sub
    End Class


    Public Class RoomPanelBacklossError

        Inherits DesignErrorSimpleTextSolution
        Private m_RoomPanelBacklossRule As RoomPanelBacklossRule

        Private Const strName As String = "Excessive Panel Downward Loss"
        ''' <summary>
        ''' Same downward-loss wording as the snow melt error, prefixed with the room or area name.
        ''' </summary>
        Private Const strDescription As String = " has excessive downward loss.  The water temperature calculations are not valid when the downward losses (or back losses) exceed the required upward load. This can occur when inadequate, or no insulation is specified under the panel.   It is recommended that adequate insulation be added to radiant panels"
        Private Const strSolutionDescription As String = "The downward loss of the room can be reduced by adding adequate insulation under the panel."


        Public Sub New(ByVal rule As RoomPanelBacklossRule, ByVal radiantArea As Radiant.GenericMaterials.MLFramework.MLRadiantArea)
            Me.m_RoomPanelBacklossRule = rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Name = strName
            Me.m_Description = radiantArea.Name & strDescription
            Me.m_SolutionDescription = strSolutionDescription
            Me.m_SolutionName = strName
            ' The TypeOf check means a source object that is not a CADEntity leaves the entity
            ' unset instead of failing the cast.
            If Not radiantArea.SourceObject Is Nothing AndAlso TypeOf radiantArea.SourceObject Is CADEntity Then
                Me.m_Entity = CType(radiantArea.SourceObject, CADEntity)
            End If
        End Sub
        ''' <summary>
        ''' Room overload: the room itself is the flagged entity, and its name leads the
        ''' description.
        ''' </summary>
        Public Sub New(ByVal rule As RoomPanelBacklossRule, ByVal LCRoom As Room)
            Me.m_RoomPanelBacklossRule = rule
            Me.m_ErrorHelpContextID = 0
            Me.m_Severity = Library.ErrorSeverity.Warning
            Me.m_Name = strName
            Me.m_Description = LCRoom.Name & strDescription
            Me.m_SolutionDescription = strSolutionDescription
            Me.m_SolutionName = strName
            Me.m_Entity = LCRoom
        End Sub
    End Class

End Namespace
