' Defines the warning for a window whose height above floor exceeds the height of its wall. It has
' a text-only solution telling the user to raise the wall or lower the window, and the tooltip
' repeats the description.
Imports Belderio.CAD.Document.DrawingEntities
Imports Belderio.CAD.Document.DesignValidation
Imports Belderio.CAD.Document

Namespace DesignValidation.DesignErrors
    Public Class WindowHeightWarning
        Inherits DesignErrorSimpleTextSolution
        Private windowHeightRule As DesignRules.WindowHeightRule

        Public Sub New(rule As DesignRules.WindowHeightRule, windowInError As Window)
            ' The base constructor takes no entity, so the window is attached through m_Entity
            ' below.
            MyBase.New()
            windowHeightRule = rule
            m_ErrorHelpContextID = 0
            m_Severity = Belderio.Library.ErrorSeverity.Error_Warning
            m_Name = "Window height above floor is too high."
            m_Description = $"The height above floor of '{windowInError.Name}' in '{windowInError.Floorplan.Name}' exceeds the height of the wall on which it is placed."
            Me.ToolTipText = m_Description
            m_Entity = windowInError
            m_SolutionDescription = "Please either increase the wall height or decrease the window's height above floor."
            m_SolutionName = "Window height above floor is too high"

        End Sub

    End Class

End Namespace
