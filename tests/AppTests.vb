''' <summary>
''' Drives the app end to end through App.Main on the stub host and checks what it loads, shows and
''' prints. Launch clears Window.Current.Content and routes the console into Output. It then starts
''' the app and takes the first child of the shown page's content as the GridView. Window.Current is
''' a shared static, so each launch resets it first, while the relaunch test deliberately calls
''' App.Main a second time. The empty-grid test overwrites the shipped Images.xml and restores it in
''' Finally, so later tests still read the original file.
''' </summary>
Public Class AppTests
    Private ReadOnly Output As New StringWriter

    Private Function Launch() As GridView
        Window.Current.Content = Nothing
        Console.SetOut(Output)
        App.Main()
        Return CType(Window.Current.Content, Frame).Content.Content.Children(0)
    End Function

    <Fact>
    Sub StartShowsTheImagesOfImagesXmlWithTheLastSelected()
        Dim grid = Launch()
        Assert.Equal({"photo1.png", "photo2.png", "photo3.png"}, grid.Items.Cast(Of ImageInfo).Select(Function(i) i.ファイル名))
        Assert.Equal(FocusState.Keyboard, grid.FocusState)
        Assert.Contains("ms-appx:///Images/photo3.png photo3.png (selected)", Output.ToString())
        Assert.EndsWith("Suspended" & Environment.NewLine, Output.ToString())
    End Sub

    <Fact>
    Sub ImagesXmlWithoutImagesLeavesTheGridEmpty()
        Dim file = Path.Join(AppContext.BaseDirectory, "Images.xml")
        Dim shipped = IO.File.ReadAllText(file)
        IO.File.WriteAllText(file, "<Images />")
        Try
            Dim grid = Launch()
            Assert.Empty(grid.Items)
            Assert.Null(grid.SelectedItem)
        Finally
            IO.File.WriteAllText(file, shipped)
        End Try
    End Sub

    <Fact>
    Sub NavigatingToNoPageReportsTheFailedType()
        Launch()
        Dim frame As Frame = Window.Current.Content
        Dim failure = Assert.Throws(Of Exception)(Function() frame.Navigate(GetType(ImageInfo), Nothing))
        Assert.Equal("Failed to load Page GridViewSample.ImageInfo", failure.Message)
    End Sub

    <Fact>
    Sub LaunchingAgainKeepsTheShownPage()
        Launch()
        Dim page = CType(Window.Current.Content, Frame).Content
        App.Main()
        Assert.Same(page, CType(Window.Current.Content, Frame).Content)
    End Sub
End Class
