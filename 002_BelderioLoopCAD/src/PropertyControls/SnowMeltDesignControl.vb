' Provides a page where the user picks one snow melt load calculation method and edits that
' method's own settings, then writes both into the document's RadiantDesignDefaults. Initialize
' takes the Clone result of the document defaults, builds the per-method sub-control collection
' once, lays out one radio-style box per method, and checks the box matching the document's
' current method. When a box becomes checked, CheckBoxChangedEventHandler swaps in that method's
' sub-control and records its ID. FinalizeProject, called directly or through ApplyProperties
' inside an undoable transaction, asks the active sub-control to apply its settings and stores the
' selected method ID.
Imports System.Windows.Forms
Imports Belderio.CAD.Document
Imports Belderio.LoopCAD.Configuration
Imports Belderio.CAD.Application
Imports Belderio.Library
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls

Namespace PropertyControls
Public Class SnowMeltDesignControl
    Implements IPropertyPageUserControl, ISettingsPropertyPage

#Region "Private members"

    Private caddocument As CADDocument

    Private radiantDesignDefaults As RadiantDesignDefaults
    Private applicationConfiguration As ApplicationConfiguration

    Private skipFirstEvent As Boolean

    'new controls begin
    Private propertyUserControl As IProjectPropertyUserControl
    ''' <summary>
    ''' Created only on the first Initialize and reused afterwards, so each method's sub-control
    ''' lives for the life of this page.
    ''' </summary>
    Private snowMeltMethodPropertyControlCollection As SnowMeltMethodPropertyControlCollection

    ''' <summary>
    ''' Holds the most recently added method box; LoadMethodPropertyControls uses it as the bottom
    ''' of the method list.
    ''' </summary>
    Private _checkBoxX As CheckBoxX

    ''' <summary>
    ''' Fallback position for the first sub-control shown, before any sub-control exists whose
    ''' position can be reused.
    ''' </summary>
    Private _subPropertyLocation As Point

    ''' <summary>
    ''' ID of the method whose sub-control is shown; a repeated check of the same method does not
    ''' remount its control.
    ''' </summary>
    Private _currentMethodId As String

    Const offsetX = 15
    Const offsetY = 8

    Const panelStartOffsetX = 20
    Const panelStartOffsetY = 15

#End Region

#Region "Initialize and update property controls "

    Public Sub Initialize(ByVal project As CADDocument,
                          ByVal config As ApplicationConfiguration,
                          ByVal simpleMode As Boolean) _
        Implements IPropertyPageUserControl.Initialize

        caddocument = project
        applicationConfiguration = config

        ' Selection and settings changes are recorded on this Clone result and reach the document
        ' only in FinalizeProject.
        radiantDesignDefaults = project.RadiantDesignDefaults.Clone

        'clear floorplans
        Dim loader As New NewProject.SnowMeltProjectInitializer
        loader.ClearFloorplansForSnowMelt(caddocument)

        If snowMeltMethodPropertyControlCollection Is Nothing Then
            snowMeltMethodPropertyControlCollection = New SnowMeltMethodPropertyControlCollection(LoopCADAddOnBase.Instance.SnowMeltMethods, caddocument, applicationConfiguration)
        End If

        LoadMethodPropertyControls()
        UpdateSnowMeltMethodControl()

    End Sub

    Private Sub LoadMethodPropertyControls()
        lblLoadCalc.Location = New Point(0, 0)
        LabelLoadCalculationMethod.Location = New Point(lblLoadCalc.Location.X + panelStartOffsetX, lblLoadCalc.Location.Y + lblLoadCalc.Height + offsetY)

        'add Snowmelt calc methods

        ClearMethodCheckBoxes()

        Dim methods = LoopCADAddOnBase.Instance.SnowMeltMethods
        For loadCalcMethodIndex As Integer = 0 To methods.Count - 1
            AddMethodCheckBox(methods(loadCalcMethodIndex), loadCalcMethodIndex)
        Next

        ' Places the settings label two panelStartOffsetY (30 pixels) below the last method box,
        ' so at least one method is expected.
        LabelLoadCalculationSettings.Location = New Point(LabelLoadCalculationMethod.Location.X, _checkBoxX.Location.Y + panelStartOffsetY + panelStartOffsetY)

        'add subproperties

        'snowmeltpages hold a property usercontrol for each method, implementing the IProjectPropertyUserControl , which can initialize itself based on the given project.
        If propertyUserControl IsNot Nothing Then
            propertyUserControl.Initialize(caddocument, applicationConfiguration, False)
        End If

        StoreMethodSubPropertyLocation(LabelLoadCalculationSettings)

    End Sub

    Private Sub ClearMethodCheckBoxes()
        Dim controlsToDelete As New List(Of Control)
        ' Boxes are gathered first and removed afterwards, because removing from
        ' PanelContainer.Controls while enumerating it would change the collection being walked.
        For Each loadPropControl As Control In PanelContainer.Controls
            If TypeOf loadPropControl Is CheckBoxX Then
                controlsToDelete.Add(loadPropControl)
            End If
        Next

        For Each checkBoxControl As Control In controlsToDelete
            PanelContainer.Controls.Remove(checkBoxControl)
            checkBoxControl.Dispose()
        Next
    End Sub

    Private Sub AddMethodCheckBox(ByVal method As IProjectPropertyOperations, ByVal methodIndex As Integer)
        Dim methodCheckBox As CheckBoxX = GetMethodCheckBoxX(method)
        Dim methodPropertyControl As IProjectPropertyUserControl = snowMeltMethodPropertyControlCollection(method.ID)

        ' Methods whose sub-control reports itself unavailable are shown but cannot be selected.
        methodCheckBox.Enabled = methodPropertyControl.IsAvailable
        methodCheckBox.Location = GetMethodLocationPoint(methodCheckBox.Height, methodIndex)
        methodCheckBox.TabIndex = methodIndex
        methodCheckBox.TabStop = False

        PanelContainer.Controls.Add(methodCheckBox)

        ' Every box shares one handler; the box's Tag, set to the method ID, tells the handler
        ' which method was chosen.
        AddHandler methodCheckBox.CheckedChangedEx, AddressOf CheckBoxChangedEventHandler
        _checkBoxX = methodCheckBox
    End Sub

    Private Function GetMethodCheckBoxX(ByVal method As IProjectPropertyOperations) As CheckBoxX
        Dim methodCheckBox As New CheckBoxX
        With methodCheckBox
            .BackgroundStyle.Class = ""
            .BackgroundStyle.CornerType = eCornerType.Square
            .CheckBoxStyle = eCheckBoxStyle.RadioButton
            .Name = "CheckBox" & method.Name.Replace(" ", "")
            .Size = New Size(151, 15)
            .AutoSize = True
            .Style = eDotNetBarStyle.Metro
            .Text = method.Name
            .Tag = method.ID
        End With
        Return methodCheckBox
    End Function

    ''' <summary>
    ''' With LabelLoadCalculationMethod at (20, Y0), a box of height 15 at index 2 lands at x = 0 +
    ''' 20 + 20 = 40 and y = Y0 + 15 + 8 + (15 + 8) * 2 = Y0 + 69.
    ''' </summary>
    Private Function GetMethodLocationPoint(ByVal itemHeight As Integer, ByVal loadCalcMethodIndex As Integer) As Point

        Dim x = LabelLoadCalculationMethod.Location.X + panelStartOffsetX
        Dim y = LabelLoadCalculationMethod.Location.Y + panelStartOffsetY + offsetY

        Dim locX = lblLoadCalc.Location.X + x
        Dim locY = y + (itemHeight + offsetY) * loadCalcMethodIndex

        Dim _point As New Point(locX, locY)
        Return _point

    End Function

    Private Sub CheckBoxChangedEventHandler(sender As Object, e As EventArgs)
        Dim checkedChanged As CheckBoxX = DirectCast(sender, CheckBoxX)

        ' Only the box becoming checked does work; unchecking the previous box is ignored.
        If checkedChanged.Checked = True Then

            If _currentMethodId <> checkedChanged.Tag Then

                ' Removes the old method's sub-control from the panel before the new one is added.
                PanelContainer.Controls.Remove(propertyUserControl)

                Dim methodId As String = CType(checkedChanged.Tag, String)

                Dim method As IProjectPropertyOperations = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(methodId)
                ' The method validates the document's settings before its sub-control initializes
                ' from that document.
                method.ValidateSettings(caddocument)

                Dim snowMeltPropertyControl As IProjectPropertyUserControl = snowMeltMethodPropertyControlCollection(method.ID)

                With DirectCast(snowMeltPropertyControl, UserControl)
                    .TabIndex = snowMeltMethodPropertyControlCollection.Count
                    PanelContainer.Controls.Add(DirectCast(snowMeltPropertyControl, UserControl))

                    If propertyUserControl IsNot Nothing Then
                        ' The new sub-control takes the old one's position, so switching methods
                        ' keeps the settings area in place.
                        .Location = DirectCast(propertyUserControl, UserControl).Location
                    Else
                        .Location = _subPropertyLocation
                    End If

                    snowMeltPropertyControl.Initialize(caddocument, applicationConfiguration, False)

                    propertyUserControl = snowMeltPropertyControl
                End With

                checkedChanged.Checked = True

                ' Keeps the cloned defaults in step with the selection so HasChanges sees a method
                ' switch.
                radiantDesignDefaults.SnowMeltMethodID = method.ID
                _currentMethodId = methodId

            End If

        End If
    End Sub

    Private Sub StoreMethodSubPropertyLocation(ByVal control As Control)
        Dim x As Integer = control.Location.X + panelStartOffsetX
        ' For a label at (20, 200) this gives (40, 223).
        Dim y As Integer = control.Location.Y + panelStartOffsetY + offsetY

        _subPropertyLocation = New Point(x, y)
    End Sub

    Private Sub UpdateSnowMeltMethodControl()
        ' Checking the box whose Tag matches the document's method, and unchecking the rest, lets
        ' the change handler, through CheckedChangedEx, mount that method's sub-control.
        Dim id As String = LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(caddocument).ID
        For Each propertyControl As Control In PanelContainer.Controls
            If TypeOf propertyControl Is CheckBoxX Then
                Dim checkBoxX As CheckBoxX = DirectCast(propertyControl, CheckBoxX)
                Dim b As Boolean = checkBoxX.Tag = id
                checkBoxX.Checked = b
            End If
        Next
    End Sub

#End Region

#Region "Finalize updates to the project and document data"

    Public Function FinalizeProject() As CADDocument _
        Implements IPropertyPageUserControl.FinalizeProject

        Return FinalizeProject(caddocument)

    End Function

    ''' <summary>
    ''' Requires a sub-control to be active; the defaults it returns replace the working copy, then
    ''' the selected method ID is stamped on and the result is loaded into the document through a
    ''' Save and Load round trip.
    ''' </summary>
    Private Function FinalizeProject(ByVal caddocument As CADDocument) As CADDocument

        radiantDesignDefaults = propertyUserControl.ApplyMethodPropertiesToProject(caddocument).RadiantDesignDefaults

        radiantDesignDefaults.SnowMeltMethodID = GetMethodId()

        caddocument.RadiantDesignDefaults.Load(radiantDesignDefaults.Save)

        Return caddocument

    End Function

    Private Function GetMethodId() As String
        Dim key As String = String.Empty
        ' Returns an empty string if no box is checked; if several are checked, the last in
        ' control order wins.
        For Each propertyControl As Control In PanelContainer.Controls
            If TypeOf propertyControl Is CheckBoxX Then
                Dim checkBoxX As CheckBoxX = DirectCast(propertyControl, CheckBoxX)
                If checkBoxX.Checked Then
                    key = CType(checkBoxX.Tag, String)
                End If
            End If
        Next
        Return key
    End Function

    Public ReadOnly Property WizardPage As DevComponents.DotNetBar.WizardPage Implements IPropertyPageUserControl.WizardPage
        Get
            Return WizardPageSnowMeltDesign
        End Get
    End Property

    Public ReadOnly Property IsVisible As Boolean Implements IPropertyPageUserControl.IsVisible
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
        Get
            Return "Snowmelt/Snow_Melt_Loads.htm"
        End Get
    End Property

    Public Event SignalFinished(sender As Object, e As EventArgs) Implements IPropertyPageUserControl.SignalFinished

    ' settings
    Public Sub ApplyProperties() Implements ISettingsPropertyPage.ApplyProperties
        ' Nothing is recorded on the undo stack when the page holds no changes.
        If HasChanges(App.AW.CurrentDocument) = True Then

            App.AW.BeginTransaction("Edit SM Design Settings")
            ' The defaults are pushed before FinalizeProject changes them, so undoing the
            ' transaction can restore the earlier settings.
            App.AW.CurrentDocument.UndoManager.PushObjectToUndoStack(App.AW.CurrentDocument.RadiantDesignDefaults)

            FinalizeProject(App.AW.CurrentDocument)
            ' Validates against the method now stored in the document, which may differ from the
            ' one active before the edit.
            LoopCADAddOnBase.Instance.SafeGetSnowMeltMethod(App.AW.CurrentDocument.RadiantDesignDefaults.SnowMeltMethodID).ValidateSettings(App.AW.CurrentDocument)
            App.AW.CurrentDocument.CommitTransaction()
        End If
    End Sub

    Public Function HasChanges(project As CADDocument) As Boolean
        ' Compares the saved forms of the document defaults and the working defaults; the active
        ' sub-control must exist because Or evaluates both sides.
        Return Not project.RadiantDesignDefaults.Save.IsEqualTo(radiantDesignDefaults.Save) Or propertyUserControl.HasChanges
    End Function

    Public Sub ReadProperties(radSettings As RadiantDesignDefaults)
        ' Rebuilds the page from the application's current document and configuration; the
        ' radSettings argument is not read.
        Initialize(App.AW.CurrentDocument, LoopCADAddOnBase.Instance.ApplicationConfiguration, False)
    End Sub

    Public Sub ReadProperties() Implements ISettingsPropertyPage.ReadProperties
    End Sub

#End Region


End Class
End Namespace
