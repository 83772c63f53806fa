' Keeps the locally stored price list current, either by asking a PricingProvider for newer
' pricing in the background or by importing a price list file the user picks. Both paths set the
' shared _filter first and then run the same import step. That step stores the list through the
' price list library and, unless the result is NoMatch, stamps the per-currency last-retrieved
' date, saves settings and raises PricingRetrievalCompleted. The provider sits in a shared
' WithEvents field, so its PriceFileRetrieved event reaches the handler here. Version checks
' compare the stored list against a base version built from the application's own version.
Imports Belderio.Quotation.Extensions.Pricing
Imports Belderio.Quotation.Extensions.Pricing.Provider
Imports System.IO
Imports Belderio.CAD.Application
Imports System.ServiceModel
Imports Belderio.Quotation.Extensions.Pricing.Pricing

Namespace Pricing
Public Class AsyncPricingUpdate
    ''' <summary>
    ''' Raised only after an import whose result is not NoMatch, once settings have been saved.
    ''' </summary>
    Public Shared Event PricingRetrievalCompleted()

    ''' <summary>
    ''' Replaced on each new fetch; because it is WithEvents, the handler below follows whichever
    ''' provider is currently assigned.
    ''' </summary>
    Private Shared WithEvents _provider As PricingProvider
    ''' <summary>
    ''' Filter used by the import step; it is set before each fetch or manual import, so incoming
    ''' lists are matched against the current settings.
    ''' </summary>
    Private Shared _filter As PriceListFilter
    Private Shared _currentPricingVersion As Version
    Private Shared _iPriceListLibrary As IPriceListLibrary

    ''' <summary>
    ''' Instance method that works only on shared state. It returns silently under the debugger
    ''' (unless ignoreIDEBlock is True), before the main form exists, without internet consent, or
    ''' with automatic update checks off, and it swallows any exception.
    ''' </summary>
    Public Sub GetNewerPricing(Optional ignoreIDEBlock As Boolean = False)
        If (Debugger.IsAttached AndAlso ignoreIDEBlock = False) OrElse App.AW.MainForm Is Nothing Then Exit Sub
        If App.AW.Settings.InternetConsent <> Belderio.CAD.Application.InternetConsent.Allow Then Exit Sub
        If Not App.AW.Settings.AutoCheckForUpdates Then Exit Sub
        Try
            ' Only one fetch runs at a time: while a provider is still busy, the call does nothing
            ' rather than start a second request.
            If _provider IsNot Nothing AndAlso _provider.AlreadyGettingNewerPricing = True Then Exit Sub
            AsyncPricingUpdate._provider = New PricingProvider
            _filter = PricingFileFunctions.GetPriceListFilter()
            ' Without a currency there is nothing to request, so no fetch starts; the new provider
            ' stays assigned but idle.
            If String.IsNullOrEmpty(_filter.Currency) Then Exit Sub
            _provider.GetNewerPricing(_filter, App.AW.Info.InstallID, App.AW.Info.ActivationCode)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Reads the flag from the provider created in GetNewerPricing, so that call must have run
    ''' first.
    ''' </summary>
    Public Shared ReadOnly Property IsBusy As Boolean
        Get
            Return _provider.AlreadyGettingNewerPricing
        End Get
    End Property

#Region "Manual Import"

    ''' <summary>
    ''' Refreshes _filter before importing so the file is matched against current settings; a file
    ''' that does not exist is not read.
    ''' </summary>
    Public Shared Function ManualImportPriceList(ByVal fileLocation As System.IO.FileInfo) As PriceListFilterMatch

        If fileLocation.Exists Then
            _filter = PricingFileFunctions.GetPriceListFilter()
            Return ImportPriceListFromFile(fileLocation)
        End If
    End Function

    ''' <summary>
    ''' Handles the provider's event; a Nothing price list means nothing arrived and is ignored.
    ''' </summary>
    Private Shared Sub Provider_PriceFileRetrieved(ByVal priceList As PriceList) Handles _provider.PriceFileRetrieved
        If priceList Is Nothing Then Return
        ImportPriceList(priceList)
    End Sub

    Private Shared Function ImportPriceList(ByVal priceList As PriceList) As PriceListFilterMatch

        Dim library As IPriceListLibrary = PriceListLibraryFactory.GetPriceListLibrary()
        ' The downloaded list is passed in its text form, whereas the manual path passes the file
        ' itself.
        Dim match As PriceListFilterMatch = library.ImportPriceListFileIntoIsolatedStorage(priceList.ToString, _filter)
        NoMatchCheck(match)
        Return match

    End Function

    Private Shared Function ImportPriceListFromFile(ByVal fileInfo As IO.FileInfo) As PriceListFilterMatch
        Dim library As IPriceListLibrary = PriceListLibraryFactory.GetPriceListLibrary()
        Dim match As PriceListFilterMatch = library.ImportPriceListFileIntoIsolatedStorage(fileInfo, _filter)
        NoMatchCheck(match)
        Return match
    End Function

    Private Shared Sub NoMatchCheck(match As PriceListFilterMatch)
        If match = PriceListFilterMatch.NoMatch Then Exit Sub


        ' String.Concat turns a Nothing currency into an empty string, which SetLastUpdatedDate
        ' matches to no currency and ignores.
        Dim cur As String = String.Concat(New String() {App.AW?.MainAddOn.Info.CurrencyID})
        AsyncPricingUpdate.SetLastUpdatedDate(cur)
        App.AW.SaveSettings()

        RaiseEvent PricingRetrievalCompleted()
    End Sub
#End Region


    ''' <summary>
    ''' Resets the materials list component data only when it reports newer pricing for the current
    ''' filter, so cached prices are rebuilt from the imported list.
    ''' </summary>
    Public Shared Sub CheckForNewerAndResetComponentData()
        Dim mat = CType(App.AW.MainAddOn, Belderio.CAD.Application.IMaterialsList)
        If mat.ComponentData.NewerPricingToLoad(PricingFileFunctions.GetPriceListFilter()) Then
            mat.ResetComponentData()
        End If
    End Sub

    Public Shared ReadOnly Property CurrentPricingFileVersion() As Version
        Get
            Dim readerPriceList As PriceList = GetPriceListLibrary.ReadPriceListFileFromIsolatedStorage(PricingFileFunctions.GetPriceListFilter)
            Dim mat = CType(App.AW.MainAddOn, Belderio.CAD.Application.IMaterialsList)

            If readerPriceList Is Nothing Then
                _currentPricingVersion = AsyncPricingUpdate.GetSoftwareBaseVersion
            Else
                If readerPriceList.Header.VersionNumber < AsyncPricingUpdate.GetSoftwareBaseVersion Then
                    Dim cur As String = String.Concat(New String() {App.AW?.MainAddOn.Info.CurrencyID})
                    AsyncPricingUpdate.SetLastUpdatedDate(cur)
                    _currentPricingVersion = AsyncPricingUpdate.GetSoftwareBaseVersion
                Else
                    _currentPricingVersion = readerPriceList.Header.VersionNumber
                End If
            End If

            Return _currentPricingVersion
        End Get
    End Property

    Private Shared Shadows ReadOnly Property GetSoftwareBaseVersion As Version
        Get
            If _SoftwareBaseVersion Is Nothing Then
                _SoftwareBaseVersion = New Version(My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, 0)
            End If
            Return _SoftwareBaseVersion
        End Get
    End Property
    Private Shared _SoftwareBaseVersion As Version

    ''' <summary>
    ''' Creates one library instance on first use and reuses it for later reads.
    ''' </summary>
    Private Shared Function GetPriceListLibrary() As IPriceListLibrary
        If _iPriceListLibrary Is Nothing Then
            _iPriceListLibrary = PriceListLibraryFactory.GetPriceListLibrary()
        End If

        Return _iPriceListLibrary
    End Function

    ''' <summary>
    ''' Date.MinValue means no known retrieval. It is returned when current pricing is no newer than
    ''' the base version, so only a stored list above the base has a date. It is also returned for
    ''' unrecognised currencies, when settings are missing, and on any exception.
    ''' </summary>
    Public Shared Function GetLastUpdatedDate(currencyID As String) As DateTime
        Dim savedici As DateTime = Date.MinValue

        Try
            If CurrentPricingFileVersion <= GetSoftwareBaseVersion Then
                Return Date.MinValue
            End If

            If App.AW.Settings Is Nothing Then
                savedici = Date.MinValue
            ElseIf currencyID = "US" OrElse currencyID = "USA" Then
                savedici = App.AW.Settings.LastRetrievedPricingUS
            ElseIf currencyID = "CAD" OrElse currencyID = "CDN" Then
                savedici = App.AW.Settings.LastRetrievedPricingCAD
            Else
                savedici = Date.MinValue
            End If
        Catch
            savedici = Date.MinValue
        End Try

        Return savedici
    End Function

    ''' <summary>
    ''' Stamps the current local time for US/USA or CAD/CDN and ignores other codes. It does not
    ''' save settings, so callers such as NoMatchCheck persist afterwards.
    ''' </summary>
    Public Shared Sub SetLastUpdatedDate(currencyID As String)
        If App.AW.Settings Is Nothing Then Exit Sub

        If currencyID = "US" OrElse currencyID = "USA" Then
            App.AW.Settings.LastRetrievedPricingUS = Date.Now
        ElseIf currencyID = "CAD" OrElse currencyID = "CDN" Then
            App.AW.Settings.LastRetrievedPricingCAD = Date.Now
        End If

    End Sub

    ''' <summary>
    ''' Resets to Date.MinValue, the value GetLastUpdatedDate treats as never retrieved.
    ''' </summary>
    Public Shared Sub ClearLastUpdatedDate(currencyID As String)
        If App.AW.Settings Is Nothing Then Exit Sub

        If currencyID = "US" OrElse currencyID = "USA" Then
            App.AW.Settings.LastRetrievedPricingUS = Date.MinValue
        ElseIf currencyID = "CAD" OrElse currencyID = "CDN" Then
            App.AW.Settings.LastRetrievedPricingCAD = Date.MinValue
        End If
    End Sub

End Class

End Namespace
