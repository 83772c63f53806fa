' Wizard page that lets the user choose how many floorplans a project has and what kind of
' structure sits at the bottom, then shows a text summary of the resulting levels. Initialize
' stores the document, gives it default floorplans when it has none, and fills both combo boxes
' from its current state. A change in either combo calls
' NewProject.FloorplanInitializer.SetupFloorplans with the current count and bottom structure
' type, then rebuilds the summary, so _structureType and the document's floorplan collection must
' stay in step. FinalizeProject returns the same document that was edited in place.
Imports System.Linq
Imports Belderio.CAD
Imports Belderio.CAD.Document
Imports Belderio.CAD.Application
Imports Belderio.Library
Imports Belderio.HeatLoss
Imports Belderio.Radiant
Imports Belderio.Duct

Namespace PropertyControls
Public Class FloorplanSettingsControl
    Implements IPropertyPageUserControl

#Region "Local variables"

    Dim _project As CADDocument
    Dim _structureType As FloorplanStructureType

#End Region


#Region "Public properties"


#End Region

#Region "Initialization"

    Public Sub Initialize(ByVal project As CADDocument, ByVal config As Configuration.ApplicationConfiguration, ByVal simpleMode As Boolean) Implements IPropertyPageUserControl.Initialize
        _project = project

        'Clear out any existing levels, except for if a project was read in.
        If _project.Floorplans.Count > 0 AndAlso _project.Floorplans(0).StructureType = FloorplanStructureType.Planless Then _project.Floorplans.Clear()

        ' A document with no floorplans gets a basement first, so GetBottomFloorplan has a level
        ' to return, and then three levels built on that bottom type.
        If _project.Floorplans.Count = 0 AndAlso project.Floorplans.Count = 0 Then
            _project.Floorplans.CreateFloorplan("Basement", FloorplanStructureType.Basement)
            _structureType = GetBottomFloorplan().StructureType
            NewProject.FloorplanInitializer.SetupFloorplans(_project, 3, _structureType)
        End If

        ' Read again after any setup, so a document that arrived with its own floorplans decides
        ' which item the lower combo selects.
        _structureType = GetBottomFloorplan().StructureType

        SetupLowerComboBox()
        SetupNumCombo()

        PopulateFloorplanSummary(_project.Floorplans)
    End Sub

    ''' <summary>
    '''  Setup the number combo
    ''' </summary>
    Private Sub SetupNumCombo()
        NumFloorplansCombo.Items.Clear()
        NumFloorplansCombo.Items.Add(1)
        NumFloorplansCombo.Items.Add(2)
        NumFloorplansCombo.Items.Add(3)
        NumFloorplansCombo.Items.Add(4)
        ' The items are boxed integers, so the selection matches the floorplan count by value; a
        ' count outside 1 to 4 matches no item.
        NumFloorplansCombo.SelectedItem = _project.Floorplans.Count
    End Sub

    ''' <summary>
    '''  Setup lower combo
    ''' </summary>
    Private Sub SetupLowerComboBox()
        Dim ft As FloorplanStructureType = _structureType

        LowerFloorplanComboBox.Items.Clear()

        For Each item As DataItem In FloorplanDrawing.GetFloorplanTypeList
            LowerFloorplanComboBox.Items.Add(item)

            ' The item whose Tag equals the current bottom structure type becomes the selected
            ' one.
            If ft = item.Tag Then LowerFloorplanComboBox.SelectedItem = item
        Next
    End Sub


    ''' <summary>
    '''  Resturns the bottom Floorplan.
    ''' </summary>
    Private Function GetBottomFloorplan() As FloorplanDrawing
        Dim fpcol = _project.Floorplans
        ' The sort is applied to the document's own collection, which also sets the order in which
        ' PopulateFloorplanSummary lists the levels.
        fpcol.SortByElevation()
        Return fpcol.BottomFloorplan
    End Function

    Private Sub LowerFloorplanComboBox_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles LowerFloorplanComboBox.SelectionChangeCommitted
        Dim ft = CType(LowerFloorplanComboBox.SelectedItem, DataItem)
        ' Tag is converted back to the enum and kept, so later changes to the floorplan count
        ' reuse this bottom type.
        _structureType = CType(CInt(ft.Tag), FloorplanStructureType)

        ' Keeps the current number of levels and rebuilds them around the newly chosen bottom
        ' type.
        NewProject.FloorplanInitializer.SetupFloorplans(_project, _project.Floorplans.Count, _structureType)
        PopulateFloorplanSummary(_project.Floorplans)
    End Sub

    Private Sub NumFloorplansCombo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles NumFloorplansCombo.SelectionChangeCommitted
        NewProject.FloorplanInitializer.SetupFloorplans(_project, CInt(NumFloorplansCombo.SelectedItem), _structureType)
        PopulateFloorplanSummary(_project.Floorplans)
    End Sub

    Private Sub PopulateFloorplanSummary(ByVal documentFloorplanCollection As DocumentFloorplanCollection)
        Dim str As String = String.Empty
        'List all Floorplans in summary, in reverse index order (starting at the top level).
        For jn As Integer = _project.Floorplans.Count - 1 To 0 Step -1
            Dim fp = _project.Floorplans.Item(jn)
            Dim WALLHeight As String = App.AW.MeasureDisplayTemplates.LongLengthTemplate.ValueUnitsText(fp.Settings.WallHeight)
            ' Counts down from the top level: with 3 floorplans, index 2 is shown as "1." and
            ' index 0 as "3.".
            Dim floor = _project.Floorplans.Count - jn
            str += CStr(floor) + ". " + fp.Name + " - " + WALLHeight + " / " + fp.HeatingType.Name + " Heating"

            ' A level with no floorplan below or above it is reported as not heated on that side.
            If fp.FloorplanBelow Is Nothing Then
                str += " / Not Heated Below"
            End If
            If fp.FloorplanAbove Is Nothing Then
                str += " / Not Heated Above"
            End If

            str += vbCrLf + vbCrLf
        Next

        lblSummary.Text = str
    End Sub


#End Region

#Region "ProjectSettings implementation"


    ''' <summary>
    ''' Hands back the document that the combo handlers changed directly.
    ''' </summary>
    Public Function FinalizeProject() As CAD.Document.CADDocument Implements IPropertyPageUserControl.FinalizeProject
        Return _project
    End Function

    Public ReadOnly Property WizardPage() As DevComponents.DotNetBar.WizardPage Implements IPropertyPageUserControl.WizardPage
        Get
            Return WizardPageFloorplanSettings
        End Get
    End Property

    Public ReadOnly Property IsVisible() As Boolean Implements IPropertyPageUserControl.IsVisible
        Get
            ' This page is always shown.
            Return True
        End Get
    End Property

    Public Event SignalFinished As IPropertyPageUserControl.SignalFinishedEventHandler Implements IPropertyPageUserControl.SignalFinished

    Public ReadOnly Property HelpTopicPage As String Implements IPropertyPageUserControl.HelpTopicPage
        Get
            Return Nothing
        End Get
    End Property
#End Region

End Class
End Namespace
