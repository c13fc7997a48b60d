' Plain stand-in for the Windows Runtime XAML host: builds the XAML and prints the window.
Namespace Windows.UI.Xaml

    Public Class Application
        Public Shared Property Current As Application
        Public ReadOnly Property DebugSettings As New DebugSettings
        Public Event Suspending(sender As Object, e As SuspendingEventArgs)

        Public Sub New()
            Current = Me
        End Sub

        Protected Overridable Sub OnLaunched(args As LaunchActivatedEventArgs)
        End Sub

        ''' <summary>
        ''' Unlike the Windows Runtime, this Start runs OnLaunched at once on the calling thread and
        ''' then raises Suspending straight away, so it returns only after the whole launch and
        ''' suspend cycle has run.
        ''' </summary>
        Public Shared Sub Start(callback As Action(Of Object))
            Directory.SetCurrentDirectory(AppContext.BaseDirectory)
            callback(Nothing)
            Current.OnLaunched(New LaunchActivatedEventArgs With {
                .Arguments = String.Join(" ", Environment.GetCommandLineArgs().Skip(1)),
                .PreviousExecutionState = ApplicationExecutionState.NotRunning})
            Current.SuspendingEvent?.Invoke(Current, New SuspendingEventArgs)
        End Sub

        Public Shared Sub LoadComponent(component As Object, resourceLocator As Uri)
            Build(component, XElement.Load(Path.Join(AppContext.BaseDirectory, resourceLocator.AbsolutePath)), component)
        End Sub

        Private Shared Function Create(component As Object, node As XElement) As Object
            Dim element = Activator.CreateInstance(GetType(Window).Assembly.GetTypes().First(Function(t) t.Name = node.Name.LocalName))
            Build(component, node, element)
            Return element
        End Function

        Private Shared Sub Build(component As Object, node As XElement, target As Object)
            If TypeOf target Is DataTemplate Then CType(target, DataTemplate).Xaml = node : Return
            For Each a In node.Attributes
                Dim xamlEvent = target.GetType().GetEvent(a.Name.LocalName)
                If a.Name.LocalName = "Name" Then
                    component.GetType().GetField(a.Value, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(component, target)
                ElseIf xamlEvent IsNot Nothing Then
                    xamlEvent.AddEventHandler(target, [Delegate].CreateDelegate(xamlEvent.EventHandlerType, component, a.Value))
                End If
            Next
            For Each child In node.Elements
                Dim name = child.Name.LocalName.Split("."c)
                If name.Length > 1 Then
                    CallByName(target, name(1), CallType.Set, Create(component, child.Elements.First))
                ElseIf TypeOf target Is ContentControl Then
                    target.Content = Create(component, child)
                Else
                    target.Children.Add(Create(component, child))
                End If
            Next
        End Sub
    End Class

    Public Class DebugSettings
        Public Property EnableFrameRateCounter As Boolean
    End Class

    Public Class Window
        Public Shared ReadOnly Property Current As New Window
        Public Property Content As FrameworkElement

        Public Sub Activate()
            ' Activating here raises Loaded on every element in the tree and then prints the tree
            ' to the console, whereas the real Window.Activate prints nothing.
            Walk(Content, "", Sub(element, indent) element.RaiseLoaded())
            Walk(Content, "", AddressOf Print)
        End Sub

        Private Shared Sub Walk(element As FrameworkElement, indent As String, visit As Action(Of FrameworkElement, String))
            If element Is Nothing Then Return
            visit(element, indent)
            If TypeOf element Is ContentControl Then Walk(CType(element, ContentControl).Content, indent & "  ", visit)
            If TypeOf element Is Grid Then CType(element, Grid).Children.ForEach(Sub(child) Walk(child, indent & "  ", visit))
        End Sub

        Private Shared Sub Print(element As FrameworkElement, indent As String)
            Console.WriteLine(indent & element.GetType().Name)
            Dim grid = TryCast(element, GridView)
            If grid Is Nothing Then Return
            For Each item In grid.Items
                Console.WriteLine(indent & "  " & String.Join(" ", grid.ItemTemplate.Bind(item)) & If(item Is grid.SelectedItem, " (selected)", ""))
            Next
        End Sub
    End Class

    Public Class FrameworkElement
        Public Event Loaded(sender As Object, e As RoutedEventArgs)
        Public Property Language As String

        Friend Sub RaiseLoaded()
            RaiseEvent Loaded(Me, New RoutedEventArgs)
        End Sub
    End Class

    Public Class RoutedEventArgs
    End Class

    Public Enum FocusState
        Unfocused
        Keyboard
    End Enum

    Public Class DataTemplate
        Friend Xaml As XElement

        Friend Function Bind(item As Object) As IEnumerable(Of String)
            Return From a In Xaml.Descendants.Attributes
                   Let binding = Regex.Match(a.Value, "^\{Binding (\w+)\}$")
                   Where binding.Success
                   Select CStr(CallByName(item, binding.Groups(1).Value, CallType.Get))
        End Function
    End Class
End Namespace

Namespace Windows.UI.Xaml.Controls

    Public Class ContentControl
        Inherits FrameworkElement
        Public Property Content As Object
    End Class

    Public Class Frame
        Inherits ContentControl
        Public Event NavigationFailed(sender As Object, e As NavigationFailedEventArgs)

        Public Function Navigate(sourcePageType As Type, parameter As Object) As Boolean
            Dim page As Page = Nothing
            Try : page = Activator.CreateInstance(sourcePageType) : Catch : End Try
            If page Is Nothing Then
                RaiseEvent NavigationFailed(Me, New NavigationFailedEventArgs With {.SourcePageType = sourcePageType})
                Return False
            End If
            Content = page
            page.OnNavigatedTo(New NavigationEventArgs With {.Parameter = parameter})
            Return True
        End Function
    End Class

    Public Class Page
        Inherits ContentControl

        Protected Friend Overridable Sub OnNavigatedTo(e As NavigationEventArgs)
        End Sub
    End Class

    Public Class Grid
        Inherits FrameworkElement
        Public ReadOnly Property Children As New List(Of FrameworkElement)
    End Class

    Public Class GridView
        Inherits FrameworkElement
        Public Property ItemsSource As Object
        Public Property ItemTemplate As DataTemplate
        Public Property SelectedIndex As Integer = -1
        Public Property FocusState As FocusState

        Public ReadOnly Property Items As IList
            Get
                Return ItemsSource
            End Get
        End Property

        Public ReadOnly Property SelectedItem As Object
            Get
                Return If(SelectedIndex < 0, Nothing, Items(SelectedIndex))
            End Get
        End Property

        ''' <summary>
        ''' Focus in this stub always succeeds and only records the state, whereas the real control
        ''' can refuse focus and return False.
        ''' </summary>
        Public Function Focus(value As FocusState) As Boolean
            FocusState = value
            Return True
        End Function

        ''' <summary>
        ''' ScrollIntoView does nothing in this stub, whereas the real GridView scrolls the item
        ''' into view.
        ''' </summary>
        Public Sub ScrollIntoView(item As Object)
        End Sub
    End Class
End Namespace

Namespace Windows.UI.Xaml.Navigation

    Public Class NavigationEventArgs
        Public Property Parameter As Object
    End Class

    Public Class NavigationFailedEventArgs
        Public Property SourcePageType As Type
    End Class
End Namespace
