' Builds a CSA F280 heat-loss report for the current document as HTML and shows it in an embedded
' web browser. RefreshView takes the document's cached CSA building, or computes one when none is
' cached, and builds a validation report from it. It puts a project-information group in front and
' renders the report with fixed value options. ShowStep makes the control visible and then
' refreshes it, while IsVisible and IsEnabled depend on the document's selected heat-loss method.
Imports System.Drawing.Imaging
Imports System.IO
Imports Belderio.Units
Imports Belderio.CAD.Application

''' <summary>
''' Control to render a CSA-F280 heatloss report
''' </summary>
Public Class CSAHeatlossDetailView
    Implements Belderio.CAD.Application.IViewInterface


    ''' <summary>
    ''' Collects the document header and building details into one report group, stamped with
    ''' today's date at render time rather than a stored date.
    ''' </summary>
    Private Shared Function GetProjectInfo(caddocument As CAD.Document.CADDocument) As ReportGroup
        Dim csaheader As New ReportGroup
        csaheader.Title = "CSA F280 (R2021 Update 3) - Calculation Details"

        csaheader.AddHeading("Project Information")
        csaheader.AddItem("Project Name", caddocument.Header.Name)
        csaheader.AddItem("Project Number", caddocument.Header.Number)
        csaheader.AddItem("Address", caddocument.Header.Location)
        csaheader.AddItem("Model", caddocument.Header.BuildingInformation.Model)
        csaheader.AddItem("City", caddocument.Header.BuildingInformation.City)
        csaheader.AddItem("Prov/State", caddocument.Header.BuildingInformation.ProvState)
        csaheader.AddItem("Postal", caddocument.Header.BuildingInformation.PostalCode)
        csaheader.AddItem("Site", caddocument.Header.BuildingInformation.Site)
        csaheader.AddItem("Lot", caddocument.Header.BuildingInformation.Lot)
        csaheader.AddItem("Prepared By", caddocument.Header.PreparedBy)
        csaheader.AddItem("Date", Date.Today.ToShortDateString)

        Return csaheader
    End Function

    Public Sub RefreshView() Implements Belderio.CAD.Application.IViewInterface.RefreshView


        If App.AW.CurrentDocument IsNot Nothing Then
            Dim htmltext As String = String.Empty

            Dim thebuilding As HeatLoss.CSA2012.CSABuilding
            If App.AW.CurrentDocument.Cached_CSABuilding IsNot Nothing Then
                thebuilding = App.AW.CurrentDocument.Cached_CSABuilding
            Else
                ' Without a cached result the CSA calculation is run now, so the first refresh
                ' after a change may be slower.
                thebuilding = CSA2012Heatloss.GetCSAResults
            End If

            If thebuilding IsNot Nothing Then

                ''render the common header details
                Dim csareport = HeatLoss.CSA2012.CSAValidationReports.ValidationReport(thebuilding)
                ' Inserting at index 0 makes the project information render before every group of
                ' the validation report.
                csareport.SubGroups.Insert(0, GetProjectInfo(App.AW.CurrentDocument))

                Dim renderoptions As New Units.ReportValueOptions
                ' With zero values hidden and alternate units turned off, each line shows only
                ' non-zero values in one unit system.
                renderoptions.HideZeroValues = True
                renderoptions.ShowAltUnits = False
                ' Only metric design units set SwapAltUnits; other unit systems keep the
                ' renderer's default.
                If App.AW.CurrentDocument.DesignUnits.UnitSystem = Units.UnitSystem.Metric Then
                    renderoptions.SwapAltUnits = True
                End If


                renderoptions.OverrideCustomOptions = True

                Dim test = HTMLReportRenderer.Render(csareport, renderoptions)

                htmltext += test

            Else
                ' Reached when neither the cache nor the calculation returned a building, so the
                ' browser shows this plain message instead of a report.
                htmltext &= "No CSA Building Found."
            End If


            WebBrowser1.DocumentText = htmltext

        Else
            ' With no open document the browser is blanked, so no report from an earlier document
            ' stays on screen.
            WebBrowser1.DocumentText = String.Empty

        End If
    End Sub

    ''' <summary>
    ''' Encodes the image as JPEG in memory and returns the bytes as a Base64 string.
    ''' </summary>
    Private Function Base64Image(ByVal image As Image) As String
        Using ms As New MemoryStream
            image.Save(ms, ImageFormat.Jpeg)
            Dim bytes = ms.ToArray()
            Return Convert.ToBase64String(bytes)
        End Using
    End Function

    Public Sub ShowStep() Implements CAD.Application.IViewInterface.ShowStep
        Me.Show()
        ' Refreshing after Show means each time the step is shown, it renders the current
        ' document's data.
        RefreshView()

    End Sub

    Public Sub HideStep() Implements CAD.Application.IViewInterface.HideStep
        Me.Hide()
    End Sub

    Public Sub LeaveStep() Implements CAD.Application.IViewInterface.LeaveStep

    End Sub

    Private ReadOnly Property Control As System.Windows.Forms.Control Implements Belderio.CAD.Application.IViewInterface.Control
        Get
            Return Me
        End Get
    End Property

    Public Function ValidateStep() As Boolean Implements CAD.Application.IViewInterface.ValidateStep

        Return False
    End Function

    Private ReadOnly Property Title As String Implements CAD.Application.IViewInterface.Title
        Get
            Return "CSA-F280 Details"
        End Get
    End Property

    Private ReadOnly Property HelpTopicID As String Implements CAD.Application.IViewInterface.HelpTopicID
        Get
            Return String.Empty
        End Get
    End Property

    Private ReadOnly Property ID As String Implements CAD.Application.IViewInterface.ID
        Get
            Return "CSADETAILS"
        End Get
    End Property

    Private ReadOnly Property Image As Image Implements CAD.Application.IViewInterface.Image
        Get
            Return ToolIcons.Table_32
        End Get
    End Property

    Private ReadOnly Property IsEnabled As Boolean Implements CAD.Application.IViewInterface.IsEnabled
        Get
            ' The view is enabled exactly when it is visible.
            Return Me.IsVisible
        End Get
    End Property

    Private ReadOnly Property IsVisible As Boolean Implements CAD.Application.IViewInterface.IsVisible
        Get
            ' Nothing converted to Boolean is False, so with no document the view is hidden.
            If App.AW.CurrentDocument Is Nothing Then Return Nothing
            ' Visible only when the document uses the CSA heat-loss method.
            If App.AW.CurrentDocument.DesignSettings.HeatlossMethodID = CSA2012Heatloss.MethodID Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Private ReadOnly Property ToolPalettes As CAD.Application.ToolPaletteCollection Implements CAD.Application.IViewInterface.ToolPalettes
        Get
            Return New CAD.Application.ToolPaletteCollection
        End Get
    End Property

End Class
