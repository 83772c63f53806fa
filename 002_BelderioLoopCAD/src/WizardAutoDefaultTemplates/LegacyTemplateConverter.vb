' Handles default project settings templates: it reads a saved default into a new project, saves a
' project as the default, and converts older default files into named templates.
' GetCopyOfDefaultProjectTemplate records the snow-melt manual heat loss, applies the default file
' for the project type if one exists, restores that value and fills in a snow-melt location. The
' converter finds default files at the paths the module builds and turns each into a renamed
' template saved under a free path. It then moves the original into an archive folder so it is not
' found again. Unique names and paths come from probing the file system for numbered variants.
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.CAD.Document.UnitPreferences.Settings
Imports Belderio.HeatLoss.ASHRAE.SnowMelting
Imports Belderio.LoopCAD.NewProject
Imports Belderio.LoopCAD.ProjectTemplates
Imports Belderio.Units
Imports System.IO
Imports Belderio.CAD.Document.DesignSettings

Namespace WizardAutoDefaultTemplates
    Public Class LegacyTemplateConverter

        ''' <summary>
        ''' True when at least one default file exists at the paths GetLegacyTemplateFilesList
        ''' checks.
        ''' </summary>
        Public Shared Function AnyLegacyTemplatesDetected() As Boolean
            Return GetLegacyTemplateFilesList().Length > 0
        End Function

        Private Shared Function GetLegacyTemplateFilesList() As String()
            Dim legacyRadiantTemplateFilePath = WizardAutoDefaultTemplates.GetDefaultProjectCostSettingsFilePath(False)
            Dim legacySnowmeltTemplateFilePath = WizardAutoDefaultTemplates.GetDefaultProjectCostSettingsFilePath(True)

            Dim templatesList = {legacyRadiantTemplateFilePath, legacySnowmeltTemplateFilePath}

            ' When the radiant path contains the text 2016, no files are reported and nothing is
            ' converted.
            If templatesList(0).Contains("2016") Then
                Return {}
            End If

            Dim combinedList = New List(Of String)
            combinedList.AddRange(templatesList)
            ' Distinct keeps one entry if both paths are the same, and only paths that exist on
            ' disk are returned.
            combinedList = combinedList.Distinct.ToList

            Dim validatedList = New List(Of String)
            For Each filePath In combinedList
                If File.Exists(filePath) Then
                    validatedList.Add(filePath)
                End If
            Next

            Return validatedList.ToArray
        End Function

        Public Sub ConvertAndSaveLegacyTemplates()
            ' Each file is archived in the Finally block even when conversion or saving throws;
            ' the exception then propagates, and files later in the list wait for the next call.
            For Each templateFilePath In GetLegacyTemplateFilesList()
                Try
                    Dim convertedTemplate = ConvertTemplate(templateFilePath)
                    ' The name is set before the path is chosen, and the save comes after both,
                    ' because both probe the same files and must see the disk unchanged to get the
                    ' same number.
                    convertedTemplate.Name = GetUniqueTemplateName(convertedTemplate)
                    Dim safeRestorePath = GetUniqueTemplateFilePath(convertedTemplate)

                    convertedTemplate.SaveToFile(safeRestorePath)
                Finally
                    ArchiveLegacyTemplateFile(templateFilePath)
                End Try
            Next
        End Sub
        Private Function GetUniqueTemplateName(template As ProjectTemplate) As String
            Dim templateName = template.Name

            ' Uses the same probe as the file path, so a name gains " #2" exactly when the file
            ' name gains 2.
            Dim duplicateNumber = GetNextDuplicateNumber(template)
            If duplicateNumber > 1 Then
                templateName = template.Name & " #" & duplicateNumber
            End If

            Return templateName
        End Function
        Private Function GetUniqueTemplateFilePath(template As ProjectTemplate) As String
            Dim templateFilePath As String = GetTemplateFilePath(template)

            Dim duplicateNumber As Integer = GetNextDuplicateNumber(template)
            If duplicateNumber > 1 Then
                ' The number goes directly before the extension, with no separator.
                templateFilePath = templateFilePath.Replace("." & ProjectTemplateSettings.FileExtension, duplicateNumber & "." & ProjectTemplateSettings.FileExtension)
            End If

            Return templateFilePath
        End Function
        Private Function GetNextDuplicateNumber(template As ProjectTemplate) As Integer
            Dim defaultFileName As String = GetTemplateFilePath(template)
            Dim safeFileName = defaultFileName
            Dim duplicateNumber = 1

            ' Starts at the base path and inserts 2, 3, ... before
            ' ProjectTemplateSettings.FileExtension until no file exists; if RADIANT-5.ext and
            ' RADIANT-52.ext exist but RADIANT-53.ext does not, the result is 3, and a result of 1
            ' means the base path is free.
            Do While File.Exists(safeFileName)
                duplicateNumber += 1
                safeFileName = defaultFileName.Replace("." & ProjectTemplateSettings.FileExtension, duplicateNumber & "." & ProjectTemplateSettings.FileExtension)
            Loop

            Return duplicateNumber
        End Function

        Private Function GetTemplateFilePath(template As ProjectTemplate) As String
            ' A radiant template with OemID 5 maps to ConvertedLegacyTemplateRADIANT-5 plus
            ' ProjectTemplateSettings.FileExtension in the default template folder; snow melt
            ' gives SNOWMELT because spaces are removed and the text is upper-cased.
            Return App.AW.Settings.DefaultProjectTemplateFolder & "\" _
                        & "ConvertedLegacyTemplate" _
                        & GetProjectIdentifier(template).Replace(" ", "").ToUpper _
                        & "-" & template.OemID _
                        & "." & ProjectTemplateSettings.FileExtension
        End Function
        Private Function ConvertTemplate(queryTemplate As String) As ProjectTemplate
            ' Loads and upgrades the file through GetProjectTemplate, which throws
            ' ApplicationException on any failure, then replaces the name and description with
            ' text built from the fixed add-on name and the project type.
            Dim cvtTemplate As ProjectTemplate = WizardAutoDefaultTemplates.GetProjectTemplate(queryTemplate)

            cvtTemplate.Name = "Legacy " & GetAddonName() & " " & GetProjectIdentifier(cvtTemplate) & " Default Settings"
            cvtTemplate.Description = "This template was converted from default settings stored in a previous version of " & GetAddonName() & "."

            Return cvtTemplate
        End Function
        Private Function GetProjectIdentifier(template As ProjectTemplate) As String
            ' Only the snow-melt flag on the template's radiant defaults picks between the two
            ' labels.
            Return IIf(template.RadiantDefaults.IsSnowMeltProject, "Snow Melt", "Radiant")
        End Function
        Private Sub ArchiveLegacyTemplateFile(queryTemplate As String)
            Dim archiveTo As String = App.AW.MainAddOn.SettingsPath & "\ArchivedTemplates"
            Dim filename As String = Path.GetFileName(queryTemplate)
            ' Inserts a {0} placeholder before the literal extension so a counter can be added; a
            ' name without that extension gets no placeholder.
            filename = filename.Replace(".LoopCADTemplate", "{0}.LoopCADTemplate")

            If Not Directory.Exists(archiveTo) Then
                Directory.CreateDirectory(archiveTo)
            End If
            Dim backupFileName As String = archiveTo & "\" & filename


            Dim backupIndex As Integer = -1
            Dim queryFileName As String

            ' Index 0 formats to the plain name, then 1, 2, ... are appended until a free name is
            ' found; if Name.ext is already archived, the move targets Name1.ext.
            Do
                backupIndex += 1

                If backupIndex <> 0 Then
                    queryFileName = String.Format(backupFileName, backupIndex)
                Else
                    queryFileName = String.Format(backupFileName, "")
                End If
            Loop While File.Exists(queryFileName)

            ' Moving rather than copying removes the file from the settings folder, so later scans
            ' no longer list it.
            File.Move(queryTemplate, queryFileName)

        End Sub

        Private Shared Function GetAddonName() As String
            Return "HeatCAD"
        End Function
    End Class
    ''' <summary>
    ''' Keeps one project value across a template copy; Revert writes back whatever Get last
    ''' captured, so Get must run before the template is applied and Revert after.
    ''' </summary>
    Public Class WizardAutoDefaultTemplateOverride
        Private _project As CAD.Document.CADDocument
        Private _snowMeltManualHLLoadOverride As Measure(Of UnitPowerFlux)

        Public Sub New(project As CAD.Document.CADDocument)
            _project = project
        End Sub
        ' Gets the Project Properties that are Altered by Copying the Default Template to the New Project.
        Public Sub GetImportantProjectProperties()
            _snowMeltManualHLLoadOverride = _project.RadiantDesignDefaults.SnowMeltManualHeatloss
        End Sub
        ' Overrides Altered Project Properties Following the Copy of the Default Template.
        Public Function RevertImportantProjectProperties() As CAD.Document.CADDocument
            _project.RadiantDesignDefaults.SnowMeltManualHeatloss = _snowMeltManualHLLoadOverride
            Return _project
        End Function
    End Class

    Friend Module WizardAutoDefaultTemplates
        Private Const StandardDefaultRadiantTemplateNumber2015 As String = "{0}\DefaultRadiantSettings2015-{1}.LoopCADTemplate"
        Private Const StandardDefaultSnowmeltTemplateNumber As String = "{0}\DefaultSnowmeltSettings-{1}.LoopCADTemplate"
        Public Function GetCopyOfDefaultProjectTemplate(project As CAD.Document.CADDocument, useSnowMeltDefault As Boolean) As CAD.Document.CADDocument
            ' Captures the manual snow-melt heat loss before the template overwrites it; when no
            ' default file exists, the project is unchanged except that this value is written back
            ' and, for snow melt, a location is set.
            Dim projectOvr As New WizardAutoDefaultTemplateOverride(project)
            projectOvr.GetImportantProjectProperties()
            Dim copyFrom = GetDefaultProjectCostSettingsFilePath(useSnowMeltDefault)
            If IO.File.Exists(copyFrom) Then
                CopyDefaultProjectCostSettings(copyFrom, project)
            End If
            project = projectOvr.RevertImportantProjectProperties()
            If useSnowMeltDefault Then SetDefaultSnowMeltCity(project)

            Return project
        End Function

        Public Function GetDefaultProjectCostSettingsFilePath(useSnowMelt As Boolean) As String
            ' Both formats take the add-on settings folder and the add-on ID; with settings folder
            ' S and ID 7 the snow-melt path is S\DefaultSnowmeltSettings-7 followed by the literal
            ' extension.
            Dim queryString As String = IIf(useSnowMelt, StandardDefaultSnowmeltTemplateNumber, StandardDefaultRadiantTemplateNumber2015)
            Return String.Format(queryString, App.AW.MainAddOn.SettingsPath, App.AW.MainAddOn.ID)
        End Function

        Public Function GetArchivedDefaultProjectCostSettingsFilePath(useSnowMelt As Boolean) As String
            Dim queryString As String = IIf(useSnowMelt, StandardDefaultSnowmeltTemplateNumber, StandardDefaultRadiantTemplateNumber2015)
            ' Formatting with an empty folder leaves a leading backslash, which Replace strips,
            ' giving a bare file name such as DefaultRadiantSettings2015-7 with its extension.
            Return String.Format(queryString, "", App.AW.MainAddOn.ID).Replace("\", "")
        End Function

        ' Validates the (Potentially) Modified Project Against Project Settings
        Private Function CopyDefaultProjectCostSettings(queryTemplate As String, project As CAD.Document.CADDocument) As CAD.Document.CADDocument
            ' Any exception during restore, apply or validation is discarded, and the project is
            ' returned as passed in or as last assigned.
            Try
                Dim persistHandler As New ProjectTemplatePersistanceHandler
                Dim restoredTemplate As ProjectTemplate = persistHandler.RestoreProjectTemplate(queryTemplate)

                ' A zero foundation loss model in the stored template is replaced before the
                ' template is applied.
                If restoredTemplate.DesignSettings.FoundationLossModel = 0 Then
                    restoredTemplate.DesignSettings.FoundationLossModel = CAD.Document.FoundationLossModel.DeBeerMacroEU
                End If
                project = restoredTemplate.ApplyTemplateToProject(project)
                LoopCADAddOnBase.Instance.ValidateProjectSettings(project)
            Catch
            End Try
            Return project
        End Function
        Public Function GetProjectTemplate(queryTemplate As String) As ProjectTemplate

            Dim persistHandler As ProjectTemplatePersistanceHandler
            Dim restoredTemplate As ProjectTemplate

            Try
                persistHandler = New ProjectTemplatePersistanceHandler()
                restoredTemplate = persistHandler.RestoreProjectTemplate(queryTemplate)

                Dim factory As New ProjectTemplateFactory
                ' Brings the restored template to version 1.0 before its floorplans are rebuilt.
                factory.UpgradeToVersion(restoredTemplate, New Version(1, 0))


                Dim tempDoc = New CADDocument
                ' The template's floorplans are replaced with three radiant floorplans initialized
                ' on a throwaway document, then downgraded into the template's form.
                FloorplanInitializer.InitializeFloorplansForRadiant(tempDoc.Floorplans, 3, Belderio.HeatLoss.FloorplanStructureType.Radiant)
                restoredTemplate.Floorplans = factory.DowngradeFloorplans(tempDoc.Floorplans)


            Catch
                ' Any failure becomes an ApplicationException with a fixed message, and the
                ' original exception is not attached.
                Throw New ApplicationException("An error has occurred while converting a legacy template.")
            End Try

            Return restoredTemplate
        End Function

        ' Sets the default Snowmelt city to the first known location if not already set
        Private Function SetDefaultSnowMeltCity(project As CAD.Document.CADDocument) As CAD.Document.CADDocument
            If project.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation Is Nothing Then
                ' Only an unset location is filled, using the first entry of
                ' SnowMeltData.Locations; an existing choice is kept.
                project.RadiantDesignDefaults.SnowMeltSettings.SnowMeltLocation = SnowMeltData.Locations(0)
            End If
            Return project
        End Function

        Private Function GetDefaultSnowmeltCity() As Belderio.HeatLoss.ASHRAE.SnowMelting.ASHRAESnowMeltLocation
            Return SnowMeltData.Locations(0)
        End Function

        Public Sub SetDefaultProjectTemplateSettings(project As CAD.Document.CADDocument)
            Dim projectTemplate As ProjectTemplate
            Dim restoreFileName As String

            ' Wraps the whole project as a template and writes it to the default path for its
            ' type, which is the same path GetCopyOfDefaultProjectTemplate reads for new projects.
            projectTemplate = New ProjectTemplate(project)

            ' Save the project as the default template for its project type.
            restoreFileName = GetDefaultProjectCostSettingsFilePath(project.RadiantDesignDefaults.IsSnowMeltProject)
            projectTemplate.SaveToFile(restoreFileName)

        End Sub
    End Module
End Namespace
