' Holds a project's reusable defaults (design, construction, radiant and infiltration settings
' plus floorplans) and moves them between a CADDocument and storage. A template is built either
' from a document, through ProjectTemplateFactory, or from storage, through
' ProjectTemplatePersistanceHandler, which also writes it back out. Applying a template with
' overrides first lets the global overrides and then the OEM overrides change the template. It
' then copies the template's settings into the project and replaces the project's floorplans when
' the template has any. Finally it converts the heat loss method when a converter reports the
' template as outdated, then rebuilds the template from the converted project and rewrites the
' file it was loaded from.
Imports System.Windows.Forms
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.Building
Imports Belderio.CAD.Document.HeatLoss
Imports Belderio.HeatLoss
Imports Belderio.Library

Namespace ProjectTemplates
    ''' <summary>
    ''' Major 1 and minor 23 give Version 1.23, which is passed to the factory when a template is
    ''' built from a document without an explicit version, and again after heat loss conversion.
    ''' </summary>
    Public Module ProjectTemplateSettings
        Private Const TemplateVersionMajor As Integer = 1
        Private Const TemplateVersionMinor As Integer = 23
        Private Const TemplateFileExtension As String = "htgt"

        Public ReadOnly Property CurrentApplicationTemplateVersion As Version
            Get
                Return New Version(TemplateVersionMajor, TemplateVersionMinor)
            End Get
        End Property

        Public ReadOnly Property FileExtension As String
            Get
                Return TemplateFileExtension
            End Get
        End Property
    End Module

    Public Class ProjectTemplate

        ''' <summary>
        ''' Leaves every settings property at its newly constructed default and TemplateVersion at
        ''' Nothing; the factory and the persistence handler start from this before filling the
        ''' template.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(project As CADDocument)
            Dim projectTemplateFacotry As New ProjectTemplateFactory

            projectTemplateFacotry.SetTemplateSettings(Me, project, ProjectTemplateSettings.CurrentApplicationTemplateVersion)
        End Sub

        Public Sub New(project As CADDocument, templateVersion As Version)
            Dim projectTemplateFactory As New ProjectTemplateFactory

            projectTemplateFactory.SetTemplateSettings(Me, project, templateVersion)
        End Sub

        Public Sub New(filename As String)
            Dim projectTemplatePersistanceHandler As New ProjectTemplatePersistanceHandler

            projectTemplatePersistanceHandler.RestoreProjectTemplate(Me, filename)
        End Sub

        Public Sub New(storage As Storage)
            Dim projectTemplatePersistanceHandler As New ProjectTemplatePersistanceHandler

            projectTemplatePersistanceHandler.RestoreProjectTemplate(Me, storage)
        End Sub

        ''' <summary>
        ''' Stays Nothing until the factory sets it or a storage holding both version keys is read;
        ''' CreateStorage reads its Major and Minor directly, so it must be set before saving.
        ''' </summary>
        Public Property TemplateVersion As Version

        Public Property OemID As String

        ''' <summary>
        ''' Set only when restored from a file path; a non-empty value makes heat loss conversion
        ''' write the updated template back to that file.
        ''' </summary>
        Public Property LoadedLocationPath As String
        Public Property BuildCreatedIn As String
        Public Property DateCreated As DateTime

        Public Property Name As String
        Public Property Description As String

        Public Property DesignSettings As New DesignDefaults
        Public Property ConstructionDefaults As New ConstructionDefaults
        Public Property RadiantDefaults As New RadiantDesignDefaults
        Public Property InfiltrationSettings As New InfiltrationSettings
        Public Property Floorplans As New List(Of ProjectTemplateFloorplan)


        ''' <summary>
        ''' True whenever ConvertHeatLossMethod reports a converter available for this template;
        ''' ApplyTemplateToProject uses it to decide whether to convert.
        ''' </summary>
        Public ReadOnly Property IsOutdated As Boolean
            Get
                Return ConvertHeatLossMethod.ConverterAvailable(Me)
            End Get
        End Property


        ''' <summary>
        ''' Each override decides whether it applies against the template as already changed by
        ''' earlier overrides in the array; only the applied ones are returned, in the order they
        ''' were applied.
        ''' </summary>
        Public Function UpdateTemplateWithOverrides(templateOverrides() As ProjectTemplateOverride) As List(Of ProjectTemplateOverride)
            Dim appliedOverrides As New List(Of ProjectTemplateOverride)

            For Each t In templateOverrides
                If t.DoesOverrideNeedToBeAppliedToTemplate(Me) = True Then
                    t.CheckAndApplyOverrideToTemplate(Me)
                    appliedOverrides.Add(t)
                End If
            Next

            Return appliedOverrides
        End Function

        Public Function ApplyTemplateToProject(project As CADDocument) As CADDocument
            'Picklists
            project.DesignSettings.RestoreState(DesignSettings.SaveState)
            ' Settings are passed as saved state into the project's existing settings objects
            ' rather than by replacing those objects.
            project.ConstructionDefaults.RestoreState(ConstructionDefaults.SaveState)
            project.RadiantDesignDefaults.Load(RadiantDefaults.Save)
            project.InfiltrationSettings.RestoreState(InfiltrationSettings.SaveState)

            ' A template with no floorplans leaves the project's floorplans as they are; this
            ' check also guarantees the index 0 that ApplyFloorplanSettingsToProject reads.
            If CanApplyFloorplansFromTemplate() Then
                project = ApplyFloorplanSettingsToProject(project)
            End If

            'Convert HL method AFTER the template has been applied to the project.
            'This order ensures the new picklist is updated with the translated values from the legacy template.
            If IsOutdated Then
                ConvertHeatLossMethodAndShowMessageOnScreen(project)
            End If

            Return project
        End Function

        ''' <summary>
        ''' Runs the conversion dialog on the project, then rebuilds this template from the
        ''' converted project at the current version so the two match. A template that came from a
        ''' file is rewritten there; a failed write, such as to a read-only file, shows a message
        ''' box instead of propagating.
        ''' </summary>
        Private Sub ConvertHeatLossMethodAndShowMessageOnScreen(project As CADDocument)


            Dim convertHeatLossMethodDialog As New ConvertHeatLossMethodDialog
            convertHeatLossMethodDialog.ShowDialogNoPrompt(project)

            'Update template object to reflect updated heat loss template.
            Dim projectTemplateFacotry As New ProjectTemplateFactory
            projectTemplateFacotry.SetTemplateSettings(Me, project, ProjectTemplateSettings.CurrentApplicationTemplateVersion)

            If Not String.IsNullOrEmpty(LoadedLocationPath) Then

                Try
                    SaveToFile(LoadedLocationPath)
                Catch ex As Exception
                    MsgBox("The template was unable to be saved. Please make sure the template file is not read-only.", MsgBoxStyle.OkOnly, "Failed to Update Template File")
                End Try

            End If
        End Sub

        Public Function CanApplyFloorplansFromTemplate() As Boolean
            Return Floorplans.Count > 0
        End Function

        ''' <summary>
        ''' Clears the project's floorplans, recreates each one from the template with its name, ID
        ''' and settings in list order, and selects the first. The template must have at least one
        ''' floorplan so that index 0 exists; callers check CanApplyFloorplansFromTemplate first.
        ''' </summary>
        Public Function ApplyFloorplanSettingsToProject(project As CADDocument) As CADDocument
            project.Floorplans.Clear()

            For Each fp In Floorplans
                project.Floorplans.CreateFloorplan(fp.Name, fp.ID, fp.FloorplanSettings)
            Next

            project.CurrentFloorplan = project.Floorplans(0)

            Return project
        End Function

        ''' <summary>
        ''' Global overrides are applied to the template before OEM ones, so each OEM override is
        ''' judged against a template the global set has already changed. The template object itself
        ''' is modified, and the result carries the project and every override that was applied.
        ''' </summary>
        Public Function ApplyTemplateWithOverridesToProject(project As CADDocument, oemOverrides() As ProjectTemplateOverride) As TemplateApplicationResult
            Dim appliedOverrides As New List(Of ProjectTemplateOverride)
            appliedOverrides.AddRange(UpdateTemplateWithOverrides(GlobalOverrides.GlobalProjectTemplateOverrides.GetOverrides))
            appliedOverrides.AddRange(UpdateTemplateWithOverrides(oemOverrides))

            project = ApplyTemplateToProject(project)

            Return New TemplateApplicationResult(project, appliedOverrides)
        End Function

        ''' <summary>
        ''' Writes the template to a file together with header properties for class name, build, OEM
        ''' ID and version.
        ''' </summary>
        Public Sub SaveToFile(filename As String)
            Dim projectTemplatePersistanceHandler As New ProjectTemplatePersistanceHandler

            projectTemplatePersistanceHandler.SaveProjectTemplate(Me, filename)
        End Sub

        ''' <summary>
        ''' Returns the template's keyed storage without writing a file or header properties.
        ''' </summary>
        Public Function SaveToStorage() As Storage
            Dim projectTemplatePersistanceHandler As New ProjectTemplatePersistanceHandler

            Return projectTemplatePersistanceHandler.SaveProjectTemplate(Me)
        End Function
    End Class
End Namespace
