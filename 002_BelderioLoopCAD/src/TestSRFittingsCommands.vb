' Builds HTML reports of the supply-return fittings that the radiant provider selects for each
' manifold type and tube size, and shows each report in a new browser window. All three command
' classes follow the same flow. Execute fetches the OEM project settings storage, walks the
' provider's manifold types, asks the provider for fitting selections once per distinct fitting
' group and nominal size, and writes one HTML table per manifold. The commands differ only in
' which rows they keep: all rows, only rows with no selections, or only rows with selections. Each
' command is enabled only in prototype mode with supply-return enabled.
Imports System.Text
Imports System.Windows.Forms

Imports Belderio.CAD
Imports Belderio.CAD.Application
Imports Belderio.Library
Imports Belderio.Radiant
Imports Belderio.Radiant.GenericMaterials
Imports Belderio.Radiant.GenericMaterials.SupplyReturn
Imports Belderio.Radiant.SupplyReturn

Public Class TestSRFittingsCommands


#Region "Methods-Protected"

    ''' <summary>
    ''' Opens a new modeless 750 by 500 window whose browser control renders the given HTML string;
    ''' because Show does not block, each call leaves another window open and the caller returns at
    ''' once.
    ''' </summary>
    Protected Shared Sub ShowForm(ByVal s As String)
        Dim form As New Form()
        Dim webBrowser1 As New WebBrowser()
        form.Controls.Add(webBrowser1)
        ' Docking to fill the form makes the rendered report resize with the window.
        webBrowser1.Dock = DockStyle.Fill
        webBrowser1.DocumentText = s
        form.Width = 750
        form.Height = 500
        form.Show()
    End Sub

    ''' <summary>
    ''' Picks the storage passed to every fitting query: the current document's OEM project settings
    ''' when a document is open, otherwise those of a newly created default document, so a report
    ''' can still be built with no drawing open.
    ''' </summary>
    Protected Shared Function CurrentOEMSettings() As Storage
        If App.AW IsNot Nothing AndAlso
                App.AW.CurrentDocument IsNot Nothing Then
            Return App.AW.CurrentDocument.RadiantDesignDefaults.OEMProjectSettings
        Else
            Return App.AW.MainAddOn.CreateDefaultDocument().RadiantDesignDefaults.OEMProjectSettings
        End If
    End Function

#End Region


#Region "Classes-Command"

    ''' <summary>
    ''' Full report: one row per distinct fitting group and nominal size for every manifold type,
    ''' listing every fitting selection or None, followed by tables for any extra manifolds
    ''' captioned as Custom.
    ''' </summary>
    Public Class SRFittingsOutputFullCommand
        Implements ICommand

#Region "Fields-Private"

        ''' <summary>
        ''' Extra manifold settings rendered after the provider's manifold types; empty unless the
        ''' overload taking a list has been called, and that list is then kept for later builds as
        ''' well.
        ''' </summary>
        Private _extraManifolds As New List(Of ManifoldSettings)

#End Region


#Region "Methods-Private"

        ''' <summary>
        ''' Stores the given list in the field before building, so these extra manifolds also appear
        ''' in any later build made through the single-argument overload.
        ''' </summary>
        Private Function BuildSrtableText(ByVal storage As Storage, ByVal extraManifolds As List(Of ManifoldSettings)) As String
            _extraManifolds = extraManifolds

            Return BuildSrtableText(storage)
        End Function

        Private Function BuildSrtableText(ByVal storage As Storage) As String
            Dim manifTypes = LoopCADAddOnBase.RadiantProvider.ManifoldTypes
            Dim stringBuilder As New StringBuilder

            For Each mantype In manifTypes
                Dim inletID As String = String.Empty

                Try
                    ' The property is read late-bound by name, so a manifold type without it
                    ' raises an error at run time; the empty Catch absorbs that, leaving inletID
                    ' empty so the caption has no bracketed ID.
                    Dim inletConnection As FittingConnection = CallByName(mantype, "InletConnection", CallType.Get, Nothing)
                    ' A property that exists but returns Nothing is handled here rather than by
                    ' the Catch, with the same empty-ID result.
                    If inletConnection IsNot Nothing Then
                        inletID = inletConnection.ID
                    End If
                Catch

                End Try

                AddManifoldTypeToStringBuilder(stringBuilder, mantype.ManifoldSettings, storage, inletID)
            Next

            'Enable showing extra manifolds
            For Each manifoldSettings As ManifoldSettings In _extraManifolds
                ' Custom is passed in the inlet ID slot, so each of these tables is captioned as
                ' TypeName [Custom].
                AddManifoldTypeToStringBuilder(stringBuilder, manifoldSettings, storage, "Custom")
            Next

            Return stringBuilder.ToString
        End Function

        ''' <summary>
        ''' Appends one bordered HTML table for a manifold; a manifold whose TypeID is
        ''' ID_NoneSpecified produces no output at all, not even an empty table.
        ''' </summary>
        Private Sub AddManifoldTypeToStringBuilder(ByRef stringBuilder As StringBuilder, ByVal manifoldSettings As ManifoldSettings, ByVal storage As Storage, ByVal inletID As String)
            If manifoldSettings.TypeID <> "ID_NoneSpecified" Then
                Dim tubetypes = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(manifoldSettings)
                Dim tubegroups As New List(Of String)

                stringBuilder.AppendLine("<table border=1>")

                If Not String.IsNullOrWhiteSpace(inletID) Then
                    stringBuilder.AppendLine("<CAPTION ALIGN=left style='white-space: nowrap;' >" & manifoldSettings.TypeName & " [" & inletID & "]</CAPTION>")
                Else
                    stringBuilder.AppendLine("<CAPTION ALIGN=left style='white-space: nowrap;' >" & manifoldSettings.TypeName & "</CAPTION>")
                End If

                For Each tubeType In tubetypes
                    ' Rows are deduplicated by the fitting group ID joined directly to the nominal
                    ' size text: two tube types in group G1 with size 1/2 both give the key G11/2,
                    ' so only the first one gets a row and a provider query.
                    If Not tubegroups.Contains(tubeType.TubeTypeFamily.FittingGroup.ID & tubeType.NominalSize.Text) Then
                        tubegroups.Add(tubeType.TubeTypeFamily.FittingGroup.ID & tubeType.NominalSize.Text)

                        ' All three commands pass the same empty string and storage here, so the
                        ' reports differ only in how rows are filtered, not in the query.
                        Dim selections As IFittingSelectionCollection = LoopCADAddOnBase.RadiantProvider.GetSRFittingsSelections(manifoldSettings, tubeType, String.Empty, storage)

                        stringBuilder.AppendLine("<tr><td>" & tubeType.TubeTypeFamily.FittingGroup.Text & " - " & tubeType.NominalSize.Text & "</td>")

                        Dim fitting As String = String.Empty

                        If selections.Count > 0 Then
                            ' The type A ordered list letters the selections A, B, C in the order
                            ' the collection yields them; an empty collection gives the literal
                            ' None instead.
                            fitting += "<OL TYPE=A>"
                            For Each cs As IFittingSelection In selections
                                fitting += "<div><LI>" & cs.DescriptionWithPartNums & "</div>"
                            Next
                            fitting += "</OL>"
                        Else
                            fitting = "None"
                        End If

                        stringBuilder.AppendLine("<td>" & fitting & "</td></tr>")
                    End If
                Next
                stringBuilder.AppendLine("</table><br>")
            End If
        End Sub

#End Region


#Region "Methods-Public"

        ''' <summary>
        ''' Always builds from the current OEM settings; the extra manifold list stays as any
        ''' earlier call left it.
        ''' </summary>
        Public Sub Execute() Implements ICommand.Execute
            ShowForm(BuildSrtableText(CurrentOEMSettings()))
        End Sub

        Public Function CanExecute() As Boolean Implements ICommand.CanExecute
            ' Enabled only when prototype mode is on and the add-on reports that supply-return is
            ' enabled; both must hold.
            If Not (App.AW.PrototypeMode AndAlso LoopCADAddOnBase.Instance().IsSupplyReturnEnabled) Then
                Return False
            End If

            Return True
        End Function

#End Region


#Region "Properties-Private"

        Private ReadOnly Property LargeImage() As System.Drawing.Image Implements ICommand.LargeImage
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Returns the default value of the shortcut enumeration, because the local is never
        ''' assigned.
        ''' </summary>
        Private ReadOnly Property Shortcut() As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
            Get
                Dim shortcutValue As DevComponents.DotNetBar.eShortcut
                Return shortcutValue
            End Get
        End Property

        Private ReadOnly Property SmallImage() As System.Drawing.Image Implements ICommand.SmallImage
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property Text() As String Implements ICommand.Text
            Get
                Return "SR Fittings Output-Full"
            End Get
        End Property

        Private ReadOnly Property ToolTipText() As String Implements ICommand.ToolTipText
            Get
                Return String.Empty
            End Get
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Gap report: keeps only the fitting group and size combinations for which the provider
    ''' returns no fitting selections.
    ''' </summary>
    Public Class SRFittingsOutputNoneOnlyCommand
        Implements ICommand

#Region "Methods-Private"

        Private Function BuildNoNoneSelectionsHTMLText(ByVal storage As Storage) As String
            Dim manifTypes = LoopCADAddOnBase.RadiantProvider.ManifoldTypes
            Dim stringBuilder As New StringBuilder

            For Each mantype In manifTypes
                ' Tube types are fetched before the ID_NoneSpecified check, so the provider is
                ' queried even for manifolds that are then skipped.
                Dim tubetypes = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(mantype.ManifoldSettings)
                Dim tubegroups As New List(Of String)
                If mantype.ManifoldSettings.TypeID <> "ID_NoneSpecified" Then


                    ' Despite its name, hasText stays True only while no row has been written; any
                    ' row clears it, and a table with no rows gets the None2 placeholder row
                    ' instead.
                    Dim hasText As Boolean = True
                    stringBuilder.AppendLine("<table border=1>")

                    Dim inletID As String = String.Empty
                    Try
                        ' If InletConnection returns Nothing, reading ID throws, and the Catch
                        ' leaves inletID empty, just as it does when the property is missing.
                        inletID = CallByName(mantype, "InletConnection", CallType.Get, Nothing).ID
                    Catch
                    End Try

                    If Not String.IsNullOrWhiteSpace(inletID) Then
                        stringBuilder.AppendLine("<CAPTION ALIGN=left style='white-space: nowrap;' >" & mantype.ManifoldSettings.TypeName & " [" & inletID & "]</CAPTION>")
                    Else
                        stringBuilder.AppendLine("<CAPTION ALIGN=left style='white-space: nowrap;' >" & mantype.ManifoldSettings.TypeName & "</CAPTION>")
                    End If


                    For Each tubeType In tubetypes
                        ' Uses the same group-plus-size key as the full report, so only the first
                        ' tube type per key is queried and can appear, labeled by its own Text
                        ' rather than by group and size.
                        If Not tubegroups.Contains(tubeType.TubeTypeFamily.FittingGroup.ID & tubeType.NominalSize.Text) Then
                            tubegroups.Add(tubeType.TubeTypeFamily.FittingGroup.ID & tubeType.NominalSize.Text)
                            Dim selections As IFittingSelectionCollection = LoopCADAddOnBase.RadiantProvider.GetSRFittingsSelections(mantype.ManifoldSettings, tubeType, String.Empty, storage)
                            ' Only combinations with zero selections are written, each with the
                            ' literal None in its second cell.
                            If selections.Count = 0 Then
                                hasText = False
                                stringBuilder.AppendLine("<tr><td><div>" & tubeType.Text & "</div></td>")
                                Dim fitting = "None"
                                stringBuilder.AppendLine("<td><div>" & fitting & "</div></td></tr>")
                            End If
                        End If

                    Next

                    If hasText Then
                        stringBuilder.AppendLine("<tr><td><div>None2</div></td></tr>")
                    End If

                    stringBuilder.AppendLine("</table><br>")
                End If
            Next
            Return stringBuilder.ToString
        End Function

#End Region


#Region "Methods-Public"

        Public Sub Execute() Implements ICommand.Execute
            ShowForm(BuildNoNoneSelectionsHTMLText(CurrentOEMSettings()))
        End Sub

        Public Function CanExecute() As Boolean Implements ICommand.CanExecute
            If Not (App.AW.PrototypeMode AndAlso LoopCADAddOnBase.Instance().IsSupplyReturnEnabled) Then
                Return False
            End If

            Return True
        End Function

#End Region


#Region "Properties-Private"

        Private ReadOnly Property LargeImage() As System.Drawing.Image Implements ICommand.LargeImage
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property Shortcut() As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
            Get
                Dim shortcutValue As DevComponents.DotNetBar.eShortcut
                Return shortcutValue
            End Get
        End Property

        Private ReadOnly Property SmallImage() As System.Drawing.Image Implements ICommand.SmallImage
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property Text() As String Implements ICommand.Text
            Get
                Return "SR Fittings Output-No Fittings"
            End Get
        End Property

        Private ReadOnly Property ToolTipText() As String Implements ICommand.ToolTipText
            Get
                Return String.Empty
            End Get
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Complement of the gap report: keeps only combinations that have at least one fitting
    ''' selection and lists each selection with its part numbers.
    ''' </summary>
    Public Class SRFittingsOutputFittingsOnlyCommand
        Implements ICommand

#Region "Methods-Private"

        Private Function BuildFittingsHTMLText(ByVal storage As Storage) As String
            Dim manifTypes = LoopCADAddOnBase.RadiantProvider.ManifoldTypes
            Dim stringBuilder As New StringBuilder

            For Each mantype In manifTypes
                If mantype.ManifoldSettings.TypeID <> "ID_NoneSpecified" Then
                    Dim tubetypes = LoopCADAddOnBase.RadiantProvider.SupplyReturnTubeTypes(mantype.ManifoldSettings)
                    Dim tubegroups As New List(Of String)


                    ' True means no row has been written yet; the first row with selections clears
                    ' it, so a manifold where every combination came back empty gets only the
                    ' None2 row.
                    Dim hasText As Boolean = True
                    stringBuilder.AppendLine("<table border=1>")

                    Dim inletID As String = String.Empty
                    Try
                        inletID = CallByName(mantype, "InletConnection", CallType.Get, Nothing).ID
                    Catch
                    End Try

                    If Not String.IsNullOrWhiteSpace(inletID) Then
                        stringBuilder.AppendLine("<CAPTION ALIGN=left style='white-space: nowrap;' >" & mantype.ManifoldSettings.TypeName & " [" & inletID & "]</CAPTION>")
                    Else
                        stringBuilder.AppendLine("<CAPTION ALIGN=left style='white-space: nowrap;' >" & mantype.ManifoldSettings.TypeName & "</CAPTION>")
                    End If


                    For Each tubeType In tubetypes
                        If Not tubegroups.Contains(tubeType.TubeTypeFamily.FittingGroup.ID & tubeType.NominalSize.Text) Then
                            tubegroups.Add(tubeType.TubeTypeFamily.FittingGroup.ID & tubeType.NominalSize.Text)
                            ' Combinations are deduplicated by group ID plus size text before this
                            ' query, so a tube type sharing a key with an earlier one is never
                            ' shown, even if its Text differs.
                            Dim selections As IFittingSelectionCollection = LoopCADAddOnBase.RadiantProvider.GetSRFittingsSelections(mantype.ManifoldSettings, tubeType, String.Empty, storage)
                            If selections.Count > 0 Then
                                hasText = False
                                stringBuilder.AppendLine("<tr><td>" & tubeType.Text & "</td>")
                                ' Selections are lettered A, B, C in collection order, and the
                                ' whole list sits in one cell beside the tube type's Text.
                                Dim fitting = "<OL TYPE=A>"
                                For Each cs As IFittingSelection In selections
                                    fitting &= "<div><LI>" & cs.DescriptionWithPartNums & "</div>"
                                Next
                                fitting &= "</OL>"
                                stringBuilder.AppendLine("<td><div>" & fitting & "</div></td></tr>")
                            End If
                        End If

                    Next

                    If hasText Then
                        stringBuilder.AppendLine("<tr><td><div>None2</div></td></tr>")
                    End If

                    stringBuilder.AppendLine("</table><br>")

                End If
            Next
            Return stringBuilder.ToString
        End Function

#End Region


#Region "Methods-Public"

        ''' <summary>
        ''' Like the other commands, opens a new window on each run and rebuilds the report from the
        ''' current settings.
        ''' </summary>
        Public Sub Execute() Implements ICommand.Execute
            ShowForm(BuildFittingsHTMLText(CurrentOEMSettings()))
        End Sub

        Public Function CanExecute() As Boolean Implements ICommand.CanExecute
            ' Uses the same gate as the other two commands, so all three reports are available or
            ' unavailable together.
            If Not (App.AW.PrototypeMode AndAlso LoopCADAddOnBase.Instance().IsSupplyReturnEnabled) Then
                Return False
            End If

            Return True
        End Function

#End Region


#Region "Properties-Private"

        Private ReadOnly Property LargeImage() As System.Drawing.Image Implements ICommand.LargeImage
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property Shortcut() As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
            Get
                Dim shortcutValue As DevComponents.DotNetBar.eShortcut
                Return shortcutValue
            End Get
        End Property

        Private ReadOnly Property SmallImage() As System.Drawing.Image Implements ICommand.SmallImage
            Get
                Return Nothing
            End Get
        End Property

        Private ReadOnly Property Text() As String Implements ICommand.Text
            Get
                Return "SR Fittings Output-Fittings"
            End Get
        End Property

        Private ReadOnly Property ToolTipText() As String Implements ICommand.ToolTipText
            Get
                Return String.Empty
            End Get
        End Property

#End Region

    End Class

#End Region

End Class
