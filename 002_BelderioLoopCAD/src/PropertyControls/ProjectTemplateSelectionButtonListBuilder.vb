' Builds the DotNetBar button items for a project-template picker: a checked default button
' followed by one button per loaded template, all in one option group so they behave as radio
' buttons. Each template button keeps its template in Tag and shows markup summarizing that
' template. Right-clicking a template button stores it in _projectTemplate and shows a context
' menu, whose click handler reads that shared field to open the folder or delete the file and
' raise TemplateDeleted. CreateTemplateButtonList must run first, since it sets the control the
' menu is shown on.
Namespace PropertyControls
    Partial Public Class ProjectTemplateSelectionButtonListBuilder
        Private Const WIDTH As Integer = 650
        Private Const COL_WIDTH As Integer = 315
        Private Const TEMPLATE_RADIO_GROUP_NAME As String = "TEMPLATE"
        ''' <summary>
        ''' Set on each CreateTemplateButtonList call and used as the owner control when the
        ''' right-click menu is shown.
        ''' </summary>
        Private _parentControl As Control

        ''' <summary>
        ''' The returned array always starts with the default button, followed by template buttons
        ''' in the order of templates; a template that throws while its button is built is left out.
        ''' </summary>
        Public Function CreateTemplateButtonList(projectType As Belderio.LoopCAD.ProjectTemplates.ProjectTypes.IProjectTemplateProjectType, templates As List(Of Belderio.LoopCAD.ProjectTemplates.ProjectTemplate), parentControl As Control) As DevComponents.DotNetBar.ButtonItem()
            _parentControl = parentControl

            Dim list As New List(Of DevComponents.DotNetBar.ButtonItem)

            list.Clear()

            list.Add(CreateBlankButton())

            list.AddRange(CreateLoadedTemplatesHeader(projectType, templates))

            '-- Return the list.
            Return list.ToArray
        End Function
        Private Function CreateBlankButton() As DevComponents.DotNetBar.ButtonItem
            Dim btn As New DevComponents.DotNetBar.ButtonItem
            btn.Text = "<div padding=""10,10,5,5""><b>Default Template</b><br/>Proceed through wizard using the default settings.</div>"
            ' A Nothing Tag marks the default choice, while template buttons carry their
            ' ProjectTemplate, so the checked button's Tag identifies the selection.
            btn.Tag = Nothing
            btn.Visible = True
            btn.AutoCheckOnClick = True
            ' Sharing TEMPLATE_RADIO_GROUP_NAME with every template button makes checking one
            ' uncheck the others, and starting this one checked means a choice is always selected.
            btn.OptionGroup = TEMPLATE_RADIO_GROUP_NAME
            btn.Checked = True

            Return btn
        End Function
        Private Function CreateLoadedTemplatesHeader(iprojectTemplateProjectType As Belderio.LoopCAD.ProjectTemplates.ProjectTypes.IProjectTemplateProjectType, templates As List(Of Belderio.LoopCAD.ProjectTemplates.ProjectTemplate)) As DevComponents.DotNetBar.ButtonItem()

            Dim list As New List(Of DevComponents.DotNetBar.ButtonItem)
            For Each template In templates
                Dim btn As New DevComponents.DotNetBar.ButtonItem
                ' list.Add is the last step inside the Try, so any exception while building the
                ' text or wiring the handler drops that template silently instead of adding a
                ' half-built button.
                Try


                    ' Puts a group separator before each template button, dividing the entries
                    ' visually.
                    btn.BeginGroup = True

                    btn.Text = CreateLoadedTemplateButtonText(iprojectTemplateProjectType, template)
                    btn.Tag = template
                    btn.Visible = True
                    btn.AutoCheckOnClick = True
                    btn.OptionGroup = TEMPLATE_RADIO_GROUP_NAME
                    AddHandler btn.MouseUp, AddressOf DeleteFolderLoadedTemplateButton
                    list.Add(btn)


                Catch : End Try

            Next

            Return list.ToArray
        End Function
        Private Sub DeleteFolderLoadedTemplateButton(sender As Object, e As MouseEventArgs)

            If e.Button = Windows.Forms.MouseButtons.Right Then
                'File Menu
                Dim fileCM As New Windows.Forms.ContextMenuStrip

                ' The clicked template is kept in a field because the menu item handlers only
                ' receive the menu item; a later right-click on another button replaces the
                ' target.
                _projectTemplate = CType(CType(sender, DevComponents.DotNetBar.ButtonItem).Tag, Belderio.LoopCAD.ProjectTemplates.ProjectTemplate)

                Dim docPath As String = _projectTemplate.LoadedLocationPath

                'Add Open Containing File Location
                Dim containingFolder As Windows.Forms.ToolStripItem = fileCM.Items.Add("Open Folder Location")
                ' The Tag strings route the single shared click handler to the folder or delete
                ' action.
                containingFolder.Tag = "FOLDERLOCATION"
                AddHandler containingFolder.Click, AddressOf DeleteFolderLoadedSubItemsClick

                Dim deleteFile As Windows.Forms.ToolStripItem = fileCM.Items.Add("Delete")
                deleteFile.Tag = "DELETE"
                AddHandler deleteFile.Click, AddressOf DeleteFolderLoadedSubItemsClick


                fileCM.Show(_parentControl, e.Location)
            End If
        End Sub
        Private Sub DeleteFolderLoadedSubItemsClick(sender As Object, e As EventArgs)
            Dim item As Windows.Forms.ToolStripMenuItem = CType(sender, Windows.Forms.ToolStripMenuItem)
            ' Tags are matched with Contains, so each item's Tag picks exactly one branch since
            ' neither string contains the other.
            Dim _Tag As String = CStr(item.Tag)
            If _Tag.Contains("DELETE") Then
                Dim strMessage As String = "Are you sure you would like to delete the following project template?" + vbCrLf + vbCrLf + _projectTemplate.LoadedLocationPath
                ' Deletion happens only after the user answers Yes to a prompt showing the full
                ' file path.
                If MessageBox.Show(strMessage, "Delete Project Template", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    DeleteProjectTemplate(_projectTemplate)
                End If


            ElseIf _Tag.Contains("FOLDERLOCATION") Then
                'Open location
                Dim docInfo As New System.IO.FileInfo(_projectTemplate.LoadedLocationPath)
                ' Starting a process on a directory path opens it in the system file browser.
                Call System.Diagnostics.Process.Start(docInfo.DirectoryName)

            End If
        End Sub
        Private _projectTemplate As Belderio.LoopCAD.ProjectTemplates.ProjectTemplate
        ''' <summary>
        ''' A failed delete is still reported as success when the file no longer exists afterwards;
        ''' the error message is shown only if the file is still on disk.
        ''' </summary>
        Private Sub DeleteProjectTemplate(projectTemplate As Belderio.LoopCAD.ProjectTemplates.ProjectTemplate)
            Dim pts As New Belderio.LoopCAD.ProjectTemplates.ProjectTemplatePersistanceHandler

            Try
                'Delete the selected template
                pts.DeleteTemplateSourceFile(projectTemplate)
                RaiseEvent TemplateDeleted()
            Catch ex As Exception
                If IO.File.Exists(projectTemplate.LoadedLocationPath) Then
                    MessageBox.Show("Delete Failed: " + vbCrLf + vbCrLf + ex.Message)
                Else
                    RaiseEvent TemplateDeleted()

                End If
            End Try
        End Sub
        ''' <summary>
        ''' Raised after a template file is removed, so listeners can rebuild the button list.
        ''' </summary>
        Public Event TemplateDeleted()


        ''' <summary>
        ''' The first div shows the name and last-saved date in two COL_WIDTH columns; the name has
        ''' &lt; and &gt; escaped so a name such as "A&lt;B" cannot break the markup.
        ''' </summary>
        Private Function CreateLoadedTemplateButtonText(iprojectTemplateProjectType As Belderio.LoopCAD.ProjectTemplates.ProjectTypes.IProjectTemplateProjectType, projectTemplate As Belderio.LoopCAD.ProjectTemplates.ProjectTemplate) As String

            Dim text As String = String.Empty

            text += "<div padding=""10,10,5,5"">"

            'Template Name
            text += "<span width=""" & COL_WIDTH & """><b>" & projectTemplate.Name.Replace("<", "&lt;").Replace(">", "&gt;") & "</b></span>"
            'Template Date
            text += "<span align=""right"" width=""" & COL_WIDTH & """>Last Saved: " & projectTemplate.DateCreated & "</span>"

            text += "</div>"


            text += "<div padding=""10,10,0,5"">"

            ' If any detail below throws, the partly built rcntText is discarded and a red error
            ' line replaces it, while the name and date header stays.
            Try


                Dim rcntText As String = String.Empty

                rcntText += "<span width=""" & COL_WIDTH & """><font size=""-1"">"

                'Project type
                rcntText &= "Project Type: " & IIf(projectTemplate.RadiantDefaults.IsSnowMeltProject, "Snow Melt", "Radiant") & "<br />"

                ' Residential templates show the design location, commercial ones show none, and
                ' any other type shows the snow melt location unless its loads are entered
                ' manually.
                If TypeOf iprojectTemplateProjectType Is Belderio.LoopCAD.ProjectTemplates.ProjectTypes.ProjectTypeResidentialRadiant Then
                    rcntText += "Design Location: " + projectTemplate.DesignSettings.DesignLocation.Name.Replace("<", "&lt;").Replace(">", "&gt;")
                    rcntText += "<br />"
                ElseIf TypeOf iprojectTemplateProjectType Is Belderio.LoopCAD.ProjectTemplates.ProjectTypes.ProjectTypeCommericalRadiant Then
                    'Do nothing for commercial
                Else
                    If projectTemplate.RadiantDefaults.IsSnowmeltManualLoad = False Then
                        rcntText += "Design Location: " + projectTemplate.RadiantDefaults.SnowMeltSettings.SnowMeltLocation.Name
                        rcntText += "<br />"
                    End If
                End If

                'Floorplans
                If TypeOf iprojectTemplateProjectType Is Belderio.LoopCAD.ProjectTemplates.ProjectTypes.ProjectTypeResidentialRadiant Or TypeOf iprojectTemplateProjectType Is Belderio.LoopCAD.ProjectTemplates.ProjectTypes.ProjectTypeCommericalRadiant Then
                    rcntText += "Floor Plans: " & projectTemplate.Floorplans.Count & "<br />"
                End If


                'Calculation method
                Dim calcMethod As String = ControlPropertyUtilities.GetMethodDisplayName(projectTemplate.DesignSettings, projectTemplate.RadiantDefaults, iprojectTemplateProjectType, True)
                rcntText += "Calculation Method: " + calcMethod & "<br />"


                rcntText += "</font></span>"

                ' Loop set totals are appended after the first column's span closes, so they sit
                ' outside that COL_WIDTH column.
                rcntText &= CreateLoopSetTotalsText(projectTemplate)


                text += rcntText
            Catch

                text += "<font size=""-1"" color=""red""><b>"
                text += "An error occurred while loading this template."
                text += "</b></font>"

            End Try

            text += "</div>"

            Return text
        End Function

    End Class
End Namespace
