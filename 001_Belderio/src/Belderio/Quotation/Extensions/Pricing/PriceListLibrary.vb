Imports System.IO
Imports System.IO.IsolatedStorage

Namespace Belderio.Quotation.Extensions.Pricing

    ''' <summary>
    ''' Keeps the price list the program prices with, in the user's own store, and writes price
    ''' list files.
    ''' </summary>
    Public Interface IPriceListLibrary

        ''' <summary>
        ''' Stores the price list text when the filter takes it; returns whether and why not.
        ''' </summary>
        Function ImportPriceListFileIntoIsolatedStorage(ByVal priceListText As String, ByVal filter As PriceListFilter) As PriceListFilterMatch

        ''' <summary>
        ''' Stores the price list file when the filter takes it; returns whether and why not.
        ''' </summary>
        Function ImportPriceListFileIntoIsolatedStorage(ByVal file As FileInfo, ByVal filter As PriceListFilter) As PriceListFilterMatch

        ''' <summary>
        ''' The stored price list for the filter's maker and currency, or Nothing.
        ''' </summary>
        Function ReadPriceListFileFromIsolatedStorage(ByVal filter As PriceListFilter) As PriceList

        ''' <summary>
        ''' Removes the stored price list for the filter's maker and currency; True when there was one.
        ''' </summary>
        Function RemovePriceListFileFromIsolatedStorage(ByVal filter As PriceListFilter) As Boolean

        ''' <summary>
        ''' Writes the list as a file into the folder, under fileName or, when it is empty, under
        ''' "OEM_Country.plf". Returns the file.
        ''' </summary>
        Function WritePriceListToDirectory(ByVal list As PriceList, ByVal directory As DirectoryInfo, ByVal fileName As String) As FileInfo

    End Interface

    ''' <summary>
    ''' Gives the program's price list library.
    ''' </summary>
    Public NotInheritable Class PriceListLibraryFactory

        Private Sub New()
        End Sub

        ''' <summary>
        ''' A library on the user's isolated store.
        ''' </summary>
        Public Shared Function GetPriceListLibrary() As IPriceListLibrary
            Return New IsolatedStoragePriceListLibrary()
        End Function

    End Class

    ''' <summary>
    ''' A price list library keeping its lists in an isolated store, one file per maker and
    ''' currency.
    ''' </summary>
    Public Class IsolatedStoragePriceListLibrary
        Implements IPriceListLibrary

#Region "Fields"
        Private ReadOnly m_Store As IsolatedStorageFile
#End Region

#Region "Constructors"
        ''' <summary>
        ''' A library on the user's store for this assembly.
        ''' </summary>
        Public Sub New()
            Me.New(IsolatedStorageFile.GetUserStoreForAssembly())
        End Sub

        ''' <summary>
        ''' A library on the given store.
        ''' </summary>
        Public Sub New(ByVal store As IsolatedStorageFile)
            m_Store = store
        End Sub
#End Region

#Region "IPriceListLibrary"
        Public Function ImportPriceListFileIntoIsolatedStorage(ByVal priceListText As String, ByVal filter As PriceListFilter) As PriceListFilterMatch Implements IPriceListLibrary.ImportPriceListFileIntoIsolatedStorage
            Dim list As PriceList
            Try
                list = New PriceList(priceListText)
            Catch
                Return PriceListFilterMatch.Error
            End Try
            Dim match = filter.Matches(list.Header)
            If match <> PriceListFilterMatch.Match Then Return match
            Using stream As New IsolatedStorageFileStream(filter.StoredFileName(), FileMode.Create, FileAccess.Write, m_Store)
                Using writer As New StreamWriter(stream, Text.Encoding.UTF8)
                    writer.Write(list.ToString())
                End Using
            End Using
            Return PriceListFilterMatch.Match
        End Function

        Public Function ImportPriceListFileIntoIsolatedStorage(ByVal file As FileInfo, ByVal filter As PriceListFilter) As PriceListFilterMatch Implements IPriceListLibrary.ImportPriceListFileIntoIsolatedStorage
            If file Is Nothing OrElse Not file.Exists Then Return PriceListFilterMatch.Error
            Return ImportPriceListFileIntoIsolatedStorage(IO.File.ReadAllText(file.FullName), filter)
        End Function

        Public Function ReadPriceListFileFromIsolatedStorage(ByVal filter As PriceListFilter) As PriceList Implements IPriceListLibrary.ReadPriceListFileFromIsolatedStorage
            Dim name = filter.StoredFileName()
            If Not m_Store.FileExists(name) Then Return Nothing
            Using stream As New IsolatedStorageFileStream(name, FileMode.Open, FileAccess.Read, m_Store)
                Using reader As New StreamReader(stream, Text.Encoding.UTF8)
                    Try
                        Return New PriceList(reader.ReadToEnd())
                    Catch ex As FormatException
                        Return Nothing
                    End Try
                End Using
            End Using
        End Function

        Public Function RemovePriceListFileFromIsolatedStorage(ByVal filter As PriceListFilter) As Boolean Implements IPriceListLibrary.RemovePriceListFileFromIsolatedStorage
            Dim name = filter.StoredFileName()
            If Not m_Store.FileExists(name) Then Return False
            m_Store.DeleteFile(name)
            Return True
        End Function

        Public Function WritePriceListToDirectory(ByVal list As PriceList, ByVal directory As DirectoryInfo, ByVal fileName As String) As FileInfo Implements IPriceListLibrary.WritePriceListToDirectory
            If String.IsNullOrEmpty(fileName) Then fileName = list.Header.OEM & "_" & list.Header.Country & ".plf"
            If Not directory.Exists Then directory.Create()
            Dim path = IO.Path.Combine(directory.FullName, fileName)
            IO.File.WriteAllText(path, list.ToString(), Text.Encoding.UTF8)
            Return New FileInfo(path)
        End Function
#End Region

    End Class

End Namespace
