Partial Class App
    Private Sub InitializeComponent()
        Application.LoadComponent(Me, New Uri("ms-appx:///App.xaml"))
    End Sub

    Shared Sub Main()
        Application.Start(Function(p) New App())
    End Sub
End Class
