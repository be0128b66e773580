Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any exception is swallowed, so the splash still shows with whatever labels were already
        ' set.
        Try
            Dim strAppName As String = My.Application.Info.Title
            Dim strAppAssemblyName As String = My.Application.Info.AssemblyName
            ' スプラッシュ スクリーンの情報を設定します。
            If strAppName <> "" Then
                ' When no title is set, the assembly name without its extension is used instead.
                ApplicationTitle.Text = strAppName
            Else
                ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(strAppAssemblyName)
            End If
            ' The designer text of Version acts as the format string, with placeholders 0 to 3 for
            ' major, minor, build and revision.
            Version.Text = System.String.Format(Version.Text, _
               My.Application.Info.Version.Major, _
               My.Application.Info.Version.Minor, _
               My.Application.Info.Version.Build, _
               My.Application.Info.Version.Revision)
            Copyright.Text = My.Application.Info.Copyright
        Catch ex As Exception

        End Try
    End Sub
End Class
