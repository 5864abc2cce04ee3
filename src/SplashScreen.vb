Public NotInheritable Class SplashScreen

    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With My.Application.Info
            ApplicationTitle.Text = If(.Title <> "", .Title, System.IO.Path.GetFileNameWithoutExtension(.AssemblyName))
            Version.Text = String.Format("Версия {0}.{1:00}", .Version.Major, .Version.Minor)
            Copyright.Text = .Copyright
            Description.Text = .Description
        End With
    End Sub

End Class
