Imports System.Xml.Linq
Imports Windows.UI.Xaml.Controls

Public NotInheritable Class MainPage
    Inherits Page

    Protected Overrides Sub OnNavigatedTo(e As Windows.UI.Xaml.Navigation.NavigationEventArgs)
        Dim x As XElement = XElement.Load("Images.xml")

        Dim query = From c In x.Descendants("画像名")

        Dim ImageList As New List(Of ImageInfo)

        For Each c In query
            ImageList.Add(New ImageInfo() With _
                    {.画像名 = "ms-appx:///Images/" & c.Value, .ファイル名 = c.Value})
        Next
        GridView1.ItemsSource = ImageList

        MyBase.OnNavigatedTo(e)
    End Sub

    Private Sub GridView1_Loaded(sender As Object, e As Windows.UI.Xaml.RoutedEventArgs)
        GridView1.Focus(Windows.UI.Xaml.FocusState.Keyboard)
        ' With no items, Count - 1 gives -1, which leaves nothing selected.
        GridView1.SelectedIndex = GridView1.Items.Count - 1
        GridView1.ScrollIntoView(GridView1.SelectedItem)
    End Sub

End Class
