Imports Belderio.CAD.Application

Partial Public MustInherit Class LoopCADAddOnBase
    Implements ILoopCADAddOn

    ''' <summary>
    ''' The logo printed on reports: the user's own logo when the add-on allows one and the user
    ''' set it, else the application's icon as a picture (Nothing without a workspace).
    ''' </summary>
    Public Overridable ReadOnly Property ReportLogo As Image Implements ILoopCADAddOn.ReportLogo
        Get
            If App.AW Is Nothing Then Return Nothing
            If Info IsNot Nothing AndAlso Info.AllowReportLogoCustomization AndAlso App.AW.Settings IsNot Nothing AndAlso App.AW.Settings.UserLogoImage IsNot Nothing Then
                Return App.AW.Settings.UserLogoImage
            End If
            Try
                Dim icon = System.Drawing.Icon.ExtractAssociatedIcon(System.Reflection.Assembly.GetExecutingAssembly().Location)
                If icon Is Nothing Then Return Nothing
                Return icon.ToBitmap()
            Catch ex As ArgumentException
                ' The program file carries no icon here.
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>The add-on's version: the version of the add-on's assembly (major.minor.build).</summary>
    Public Overridable ReadOnly Property Version As String Implements ILoopCADAddOn.Version
        Get
            Return [GetType]().Assembly.GetName().Version.ToString(3)
        End Get
    End Property

End Class
