' Opens the design location picker for one heat loss method, named by the source string given to
' the constructor. CanExecute gates by that method: Manual J sources need Manual J enabled, CSA
' 2012 and ASHRAE need the HeatCAD or Professional edition, and any other name is allowed. Execute
' starts from the open document's design location, or from a default document's. It swaps in a
' fallback city when the country lies outside the method's list, maps the result to the matching
' entry of that list and shows the dialog over the main form.
Imports System.Windows.Forms
Imports Belderio.CAD.Application
Imports Belderio.CAD.Document
Imports Belderio.HeatLoss
Imports Belderio.Heatloss.UI

Public Class ShowLocationsDialogCommand
    Implements ICommand

#Region "Constructors"
    ''' <summary>
    ''' Always tests the stored _HLM, so Execute(HLM) called with a different method is still
    ''' enabled or blocked by the constructor's method.
    ''' </summary>
    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        Select Case _HLM
            Case ManualJ.ClimateData.Source, ManualJ.ClimateData2014.Source
                Return LoopCADAddOnBase.Instance.IsManualJEnabled
            Case CSA2012.CSA2012Data.Source, ASHRAE.ClimateData.Source
                Return ((LoopCADAddOnBase.Instance.Edition = LoopCADEditions.HeatCAD) OrElse (LoopCADAddOnBase.Instance.Edition = LoopCADEditions.Professional))
            Case Else
                Return True
        End Select
    End Function

    Public Sub New(ByVal HLM As String)
        _HLM = HLM
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The only constructor sets this field, so the initializer value is always replaced.
    ''' </summary>
    Dim _HLM As String = "ASHRAE"

#End Region

#Region "Methods"
    Public Sub Execute() Implements ICommand.Execute
        Execute(_HLM)
    End Sub

    Public Sub Execute(ByVal HLM As String)

        If CanExecute() Then
            'show dialog
            Dim dlg As New CustomDesignLocationSelectionDialog()
            Dim desLoc As DesignLocation
            If App.AW.CurrentDocument IsNot Nothing Then
                desLoc = App.AW.CurrentDocument.DesignSettings.DesignLocation
            Else
                ' With no open document, a default document is built only to read its design
                ' location.
                desLoc = App.AW.MainAddOn.CreateDefaultDocument().DesignSettings.DesignLocation
            End If
            ' A method name that matches no case leaves the dialog unshown; it is still disposed
            ' below.
            Select Case HLM
                Case ASHRAE.ClimateData.Source
                    Dim curatedList As DesignLocationCollection = ASHRAE.ClimateData.Locations
                    desLoc = curatedList.FindEquivalentLocation(desLoc)
                    dlg.ShowDialog(App.AW.MainForm, desLoc, curatedList, App.AW.UnitSettings.UnitSystem, True)
                Case CSA2012.CSA2012Data.Source
                    Dim curatedList As DesignLocationCollection = CSA2012.CSA2012Data.Locations
                    ' This parses as (Country.ToUpper = "CANADA") = False, so any non-Canadian
                    ' location falls back to the first Winnipeg entry of the list; the indexing
                    ' assumes at least one match.
                    If desLoc.Country.ToUpper = "CANADA" = False Then
                        desLoc = curatedList.FilterByCity("Winnipeg")(0)
                    End If
                    desLoc = curatedList.FindEquivalentLocation(desLoc)
                    dlg.ShowDialog(App.AW.MainForm, desLoc, curatedList, App.AW.UnitSettings.UnitSystem, True)
                ' Both Manual J sources read the 2014 location list.
                Case ManualJ.ClimateData.Source, ManualJ.ClimateData2014.Source
                    Dim curatedList As DesignLocationCollection = ManualJ.ClimateData2014.Locations
                    ' Upper-casing makes the check case-insensitive: "united states" keeps its
                    ' location, while "Mexico" falls back to the first Chicago entry.
                    If desLoc.Country.ToUpper = "CANADA" = False AndAlso desLoc.Country.ToUpper = "UNITED STATES" = False Then
                        desLoc = curatedList.FilterByCity("Chicago")(0)
                    End If
                    desLoc = curatedList.FindEquivalentLocation(desLoc)
                    dlg.ShowDialog(App.AW.MainForm, desLoc, curatedList, App.AW.UnitSettings.UnitSystem, True)
            End Select
            dlg.Dispose()
        End If
    End Sub

    Private ReadOnly Property ICommand_LargeImage As System.Drawing.Image Implements ICommand.LargeImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ICommand_Shortcut As DevComponents.DotNetBar.eShortcut Implements ICommand.Shortcut
        Get

        End Get
    End Property

    Private ReadOnly Property ICommand_SmallImage As System.Drawing.Image Implements ICommand.SmallImage
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property ICommand_Text As String Implements ICommand.Text
        Get
            Return _HLM & "..."
        End Get
    End Property

    Private ReadOnly Property ICommand_ToolTipText As String Implements ICommand.ToolTipText
        Get
            Return ""
        End Get
    End Property
#End Region
End Class
