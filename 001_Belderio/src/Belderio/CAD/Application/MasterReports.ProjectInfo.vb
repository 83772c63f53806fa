Namespace Belderio.CAD.Application

    ' Whether a report prints its project's name and number under its title.
    Partial Public MustInherit Class MasterReportBase

        ''' <summary>True (the default) to print the project's name and number in the page header.</summary>
        Public Property ShowProjectInfo As Boolean = True

        Private Sub PageHeader_ShowProjectInfo(ByVal sender As Object, ByVal e As EventArgs) Handles PageHeader.Format
            ProjectLabel.Visible = ShowProjectInfo
        End Sub

    End Class

End Namespace
