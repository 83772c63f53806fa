' Lists one MJSkylightPropertiesControl per skylight tab of a room dialog's property values in a
' flow panel, and keeps those controls in step with the tab lists. FillControls must run before
' AddButton_Click, because it stores the property values that adding and deleting rely on. Adding
' creates a default skylight and its tab, then appends a bound control. Deleting removes the
' control and the matching tab wrapper. Each change raises SkylightAdded or SkylightDeleted for
' the owning dialog. A separator line is shown under every control except the last.
Imports Belderio.CAD.Document, Belderio.LoopCAD.PropertyControls.BindingWrapperClasses, Belderio.Units
Imports Belderio.CAD.Application
Namespace PropertyControls
Friend Class MJSkylightRoomsDlgControl

    Private _roomId As String
    Private _roomProps As MJRoomDlgPropertyValues
    Public Event SkylightAdded(ByVal sender As Object, ByVal e As EventArgsClasses.MJSkylightAddedEventArgs)
    Public Event SkylightDeleted(ByVal sender As Object, ByVal e As EventArgsClasses.MJDeleteSkylightEventArgs)
    Public Sub FillControls(ByVal rpvalues As MJRoomDlgPropertyValues, ByVal roomId As String)
        _roomId = roomId
        'clear out any controls that were already there
        Dim oldControls(FlowLayoutPanel1.Controls.Count - 1) As Control
        FlowLayoutPanel1.Controls.CopyTo(oldControls, 0)
        FlowLayoutPanel1.Controls.Clear()
        For Each oldControl As Control In oldControls
            oldControl.Dispose()
        Next
        For i = 0 To rpvalues.SkylightTabs.Count - 1
            Dim dlv As New MJSkylightPropertiesView(rpvalues.SkylightTabs(i), rpvalues)
            Dim control As New MJSkylightPropertiesControl
            AddHandler control.DeleteSkylight, AddressOf TabControl_DeleteSkylight
            ' TabIndex starts at 1, so three tabs give controls indexed 1, 2 and 3.
            control.TabIndex = i + 1
            control.BindViews(dlv, roomId)
            FlowLayoutPanel1.Controls.Add(control)
            If i <> rpvalues.SkylightTabs.Count - 1 Then
                control.SeparatorLine.Visible = True
            Else
                control.SeparatorLine.Visible = False
            End If
        Next
        _roomProps = rpvalues
    End Sub
    ''' <summary>
    ''' Asks each skylight control to refresh its displayed values. Other controls in the panel are
    ''' skipped.
    ''' </summary>
    Public Sub UpdateControlEntries()
        For Each control As Control In Me.FlowLayoutPanel1.Controls
            If TypeOf control Is MJSkylightPropertiesControl Then
                With CType(control, MJSkylightPropertiesControl)
                    .UpdateView()
                End With
            End If

        Next
    End Sub

    ''' <summary>
    ''' Builds a skylight with zero length and width and the default skylight construction. The
    ''' default comes from the first edited entity's document, or from the application's current
    ''' document when there are no entities. The new tab is registered through AddSkylightTab before
    ''' SkylightAdded is raised, so handlers see it in the property values.
    ''' </summary>
    Private Sub AddButton_Click(sender As System.Object, e As System.EventArgs) Handles AddButton.Click
        Dim Skylight As New Skylight
        Skylight.Name = "Skylight"

        ''Set default construction if we are creating a new skylight tab for the dialog
        If _roomProps.Entities.Count > 0 Then
            Skylight.Construction = _roomProps.Entities(0).Document.ConstructionDefaults.Skylight
        Else
            Skylight.Construction = App.AW.CurrentDocument.ConstructionDefaults.Skylight
        End If

        Skylight.Length = 0 * UnitLength.Feet
        Skylight.Width = 0 * UnitLength.Feet

        Dim Sky As New MJRoomDlgPropertyValues.SkylightTabProperties(Skylight)

        _roomProps.AddSkylightTab(Sky)

        Dim dkv As New MJSkylightPropertiesView(Sky, _roomProps)

        RaiseEvent SkylightAdded(Me, New EventArgsClasses.MJSkylightAddedEventArgs(dkv))


        Dim control As New MJSkylightPropertiesControl
        control.BindViews(dkv, _roomId)

        AddHandler control.DeleteSkylight, AddressOf TabControl_DeleteSkylight

        ' The new control goes last, so it hides its separator, and the previous last control
        ' shows one. The cast on the previous control assumes the panel holds only
        ' MJSkylightPropertiesControl instances.
        control.SeparatorLine.Visible = False

        If FlowLayoutPanel1.Controls.Count > 0 Then
            Dim cont As MJSkylightPropertiesControl = FlowLayoutPanel1.Controls(FlowLayoutPanel1.Controls.Count - 1)
            cont.SeparatorLine.Visible = True
        End If

        FlowLayoutPanel1.Controls.Add(control)


    End Sub

    ''' <summary>
    ''' Also handles the designer-placed control, so sender may not be in the panel. In that case it
    ''' is neither removed nor disposed here, but its wrapper is still removed.
    ''' </summary>
    Private Sub TabControl_DeleteSkylight(sender As Object, e As EventArgsClasses.MJDeleteSkylightEventArgs) Handles MjSkylightPropertiesControl1.DeleteSkylight

        Dim removed As Boolean = FlowLayoutPanel1.Contains(sender)
        If removed Then FlowLayoutPanel1.Controls.Remove(sender)

        ' After removal, the new last control hides its separator.
        If FlowLayoutPanel1.Controls.Count > 0 Then
            With CType(FlowLayoutPanel1.Controls(FlowLayoutPanel1.Controls.Count - 1), MJSkylightPropertiesControl)
                .SeparatorLine.Visible = False
            End With
        End If


        Dim SkylightWrapper As MJRoomDlgPropertyValues.SkylightTabProperties = Nothing

        ' Finds the wrapper by reference identity of the skylight object. If several wrappers
        ' share it, the last match is the one removed.
        For Each Skylight As MJRoomDlgPropertyValues.SkylightTabProperties In _roomProps.SkylightTabs
            If Skylight.Skylight Is e.SkylightBinder.Skylight Then
                SkylightWrapper = Skylight
            End If
        Next

        ' Removes the wrapper from both SkylightTabs and AllTabs, so that neither list keeps the
        ' deleted skylight.
        If Not SkylightWrapper Is Nothing Then
            _roomProps.SkylightTabs.Remove(SkylightWrapper)
            _roomProps.AllTabs.Remove(SkylightWrapper)

        End If

        RaiseEvent SkylightDeleted(Me, e)
        ' Disposal comes after SkylightDeleted, so handlers can still use the sender control and
        ' its event args.
        If removed Then CType(sender, Control).Dispose()
    End Sub

End Class
End Namespace
