Partial Class MainPage
    Private GridView1 As GridView

    Sub New()
        Application.LoadComponent(Me, New Uri("ms-appx:///MainPage.xaml"))
    End Sub
End Class
