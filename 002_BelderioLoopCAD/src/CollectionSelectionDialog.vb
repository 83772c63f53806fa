' A generic modal picker that lists the items of a collection by one named property and, for the
' item under the cursor, can show a title, a description and two labelled extra values read by
' property name. Callers set DescriptionDisplayMember and call SetExtraInfo1 or SetExtraInfo2
' before showing the dialog, because Load decides once from those settings whether the information
' panel is used. Every selection change rebinds or rereads all the information labels. Select
' stores the highlighted item and returns OK, while Cancel returns Cancel and leaves SelectedItem
' at the default of T.
Imports System.Collections.ObjectModel
Imports Belderio.UI
Imports Belderio.CAD.Application

Public Class CollectionSelectionDialog(Of T)

    Private _title As String
    Private _collection As Collection(Of T)
    Private _displayMember As String

    ''' <summary>
    ''' Set only by the Select button; Load clears it, so cancelling or closing the window leaves it
    ''' at the default of T.
    ''' </summary>
    Private _selectedItem As T
    Private _hasInfo As Boolean

    Private _descriptionDisplayMember As String = Nothing
    Private _extraInfo1DisplayMember As String = Nothing
    Private _extraInfo1Label As String = Nothing
    Private _extraInfo2DisplayMember As String = Nothing
    Private _extraInfo2Label As String = Nothing

    Private Const defaultHeight As Integer = 407
    Private Const maximumHeight As Integer = 316

    ''' <summary>
    ''' Optional converter from the raw property value to what the extra-info label shows, for
    ''' example turning a number into formatted text.
    ''' </summary>
    Public Delegate Function ExtraInfoDirections(ByVal thing As Object) As Object
    Private _extraInfoDirections1 As ExtraInfoDirections = Nothing
    Private _extraInfoDirections2 As ExtraInfoDirections = Nothing

    ''' <summary>
    ''' The display member names a property of T and feeds both the list box DisplayMember and the
    ''' title label binding.
    ''' </summary>
    Public Sub New(ByVal selectableItems As Collection(Of T), ByVal displayMember As String, ByVal title As String)
        Me.InitializeComponent()
        Me._title = title
        Me._collection = selectableItems
        Me._displayMember = displayMember
    End Sub

    Private Sub Dialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me._selectedItem = Nothing
        Me.Text = Me._title
        Me.AcceptButton = Me.ButtonSelect
        Me.CancelButton = Me.ButtonCancel
        Me.SelectableItemsListBox.DataSource = Me._collection
        Me.SelectableItemsListBox.DisplayMember = Me._displayMember
        ' True when any of the three optional display members was set before Load; settings
        ' changed after Load do not update it.
        Me._hasInfo = Not Me._descriptionDisplayMember Is Nothing Or Not Me._extraInfo1DisplayMember Is Nothing Or Not Me._extraInfo2DisplayMember Is Nothing
        Me.UpdateControl(Me._hasInfo)
        Me.Width *= HighDPITools.DPIRatio(App.AW.MainForm)
        'limit the label length
        Me.LabelTitle.MaximumSize = New System.Drawing.Size(Me.TableLayoutPanelSelectedInformation.Width, 0)
    End Sub

    Private Sub Select_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSelect.Click
        ' SelectedItem is an Object that is converted to T here; with no selection it yields
        ' Nothing, which becomes the default of T.
        Me._selectedItem = Me.SelectableItemsListBox.SelectedItem()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Select_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public ReadOnly Property SelectedItem() As T
        Get
            Return Me._selectedItem
        End Get
    End Property

    Public Property DescriptionDisplayMember() As String
        Get
            Return Me._descriptionDisplayMember
        End Get

        Set(ByVal value As String)
            Me._descriptionDisplayMember = value
        End Set
    End Property

    ''' <summary>
    ''' Both extra-info rows are shown whenever their display member is set, whatever the info flag
    ''' passed to their update method.
    ''' </summary>
    Public Sub SetExtraInfo1(ByVal extraInfoDisplayMember As String, ByVal labelDisplay As String, Optional ByVal directions As ExtraInfoDirections = Nothing)
        Me._extraInfo1DisplayMember = extraInfoDisplayMember
        Me._extraInfo1Label = labelDisplay
        Me._extraInfoDirections1 = directions
    End Sub

    Public Sub SetExtraInfo2(ByVal extraInfoDisplayMember As String, ByVal labelDisplay As String, Optional ByVal directions As ExtraInfoDirections = Nothing)
        Me._extraInfo2DisplayMember = extraInfoDisplayMember
        Me._extraInfo2Label = labelDisplay
        Me._extraInfoDirections2 = directions
    End Sub

    Private Sub SelectableItemsListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SelectableItemsListBox.SelectedIndexChanged
        Me.UpdateControl(Me._hasInfo)
    End Sub

    Private Sub UpdateControl(ByVal info As Boolean)
        Me.UpdateTitle(info)
        Me.UpdateDescription(info)
        Me.UpdateExtraInfo1(info)
        Me.UpdateExtraInfo2(info)
    End Sub

    Private Sub UpdateTitle(ByVal info As Boolean)
        Me.LabelTitle.Visible = info
        ' Clearing first is required because a WinForms control accepts only one binding per
        ' property, so adding a second Text binding on the next selection change would throw.
        Me.LabelTitle.DataBindings.Clear()
        Me.LabelTitle.DataBindings.Add(New Binding("Text", Me.SelectableItemsListBox.SelectedItem, Me._displayMember))
    End Sub

    Private Sub UpdateDescription(ByVal info As Boolean)
        If Not Me._descriptionDisplayMember Is Nothing Then
            Me.LabelDescription.Visible = info
            ' With the information panel in use the list is 316 pixels high, otherwise 407.
            Me.SelectableItemsListBox.Height = IIf(info, maximumHeight, defaultHeight)
            Me.LabelDescription.DataBindings.Clear()
            Me.LabelDescription.DataBindings.Add(New Binding("Text", Me.SelectableItemsListBox.SelectedItem, Me._descriptionDisplayMember))
            ' When the bound description comes out empty the binding is dropped and the text set
            ' explicitly, so the label is left with no binding attached.
            If String.IsNullOrEmpty(Me.LabelDescription.Text) Then
                Me.LabelDescription.DataBindings.Clear()
                Me.LabelDescription.Text = ""
            End If
        End If
    End Sub

    Private Sub UpdateExtraInfo1(ByVal info As Boolean)
        If Not Me._extraInfo1DisplayMember Is Nothing Then
            Me.LabelExtraInfo1.Visible = True
            ' CallByName reads the property late-bound at run time, so a misspelled member name
            ' only fails when an item is displayed, not at compile time.
            Dim value As Object = CallByName(Me.SelectableItemsListBox.SelectedItem, Me._extraInfo1DisplayMember, CallType.Get)
            If Not Me._extraInfoDirections1 Is Nothing Then
                ' The converter's Object result is converted implicitly to the label's String
                ' text.
                Me.LabelExtraInfo1.Text = Me._extraInfoDirections1.Invoke(value)
            Else
                ' Convert.ToString turns a Nothing value into an empty string rather than failing.
                Me.LabelExtraInfo1.Text = Convert.ToString(value)
            End If
            Me.LabelExtraInfo1Display.Visible = True
            ' The caption set with SetExtraInfo1 appears beside the value.
            Me.LabelExtraInfo1Display.Text = Me._extraInfo1Label
        Else
            Me.LabelExtraInfo1.Visible = False
            Me.LabelExtraInfo1Display.Visible = False
        End If
    End Sub

    Private Sub UpdateExtraInfo2(ByVal info As Boolean)
        If Not Me._extraInfo2DisplayMember Is Nothing Then
            Me.LabelExtraInfo2.Visible = True
            Dim value As Object = CallByName(Me.SelectableItemsListBox.SelectedItem, Me._extraInfo2DisplayMember, CallType.Get)
            If Not Me._extraInfoDirections2 Is Nothing Then
                Me.LabelExtraInfo2.Text = Me._extraInfoDirections2.Invoke(value)
            Else
                Me.LabelExtraInfo2.Text = Convert.ToString(value)
            End If
            Me.LabelExtraInfo2Display.Visible = True
            Me.LabelExtraInfo2Display.Text = Me._extraInfo2Label
        Else
            Me.LabelExtraInfo2.Visible = False
            Me.LabelExtraInfo2Display.Visible = False
        End If
    End Sub

End Class
