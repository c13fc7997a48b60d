Imports Windows.ApplicationModel
Imports Windows.ApplicationModel.Activation
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Navigation
Imports Windows.Globalization



''' <summary>
''' Provides application-specific behavior to supplement the default Application class.
''' </summary>
Public NotInheritable Class App
    Inherits Application

    ''' <summary>
    ''' Initializes the singleton application object.  This is the first line of authored code
    ''' executed, and as such is the logical equivalent of main() or WinMain().
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' アプリケーションが通常の起動として起動されたときに呼び出されます。
    ''' 起動処理では、アプリケーションがメモリに読み込まれたときに 
    ''' リソースの初期化などのタスクを実行します。
    ''' </summary>
    ''' <param name="e">起動要求とプロセスの詳細情報</param>
    Protected Overrides Sub OnLaunched(e As Windows.ApplicationModel.Activation.LaunchActivatedEventArgs)
        ' The frame rate counter is shown only while a debugger is attached, never in normal
        ' runs.
        If System.Diagnostics.Debugger.IsAttached Then
            ' Display the current frame rate counters
            Application.Current.DebugSettings.EnableFrameRateCounter = True
        End If

        ' TryCast yields Nothing when the window has no content yet or holds something other
        ' than a Frame, which makes the frame setup below run.
        Dim rootFrame As Frame = TryCast(Window.Current.Content, Frame)

        ' ウィンドウに既にコンテンツが表示されている場合は、アプリケーションの初期化を繰り返さず、
        ' ウィンドウがアクティブであることだけを確認してください
        If rootFrame Is Nothing Then
            ' ナビゲーション コンテキストとして動作するフレームを作成します。
            rootFrame = New Frame()


            '既定の言語を設定
            rootFrame.Language = Windows.Globalization.ApplicationLanguages.Languages(0)


            AddHandler rootFrame.NavigationFailed, AddressOf OnNavigationFailed

            ' Nothing is restored here, so an app that was terminated while suspended starts
            ' again with a fresh page.
            If e.PreviousExecutionState = ApplicationExecutionState.Terminated Then
                '必要に応じて、中断したアプリケーションからの状態を復元します
            End If

            ' フレームを現在のウィンドウに配置します
            Window.Current.Content = rootFrame
        End If

        ' Navigating only when the frame is empty keeps the current page when the app is
        ' launched again while already running.
        If rootFrame.Content Is Nothing Then
            ' ナビゲーション スタックが復元されていない場合は、最初のページに移動します
            rootFrame.Navigate(GetType(MainPage), e.Arguments)
        End If

        ' 現在のウィンドウがアクティブであることを確認します
        Window.Current.Activate()
    End Sub

    ''' <summary>
    ''' 特定のページへのナビゲーションに失敗したときに呼び出されます
    ''' </summary>
    ''' <param name="sender">ナビゲーションに失敗したフレーム</param>
    ''' <param name="e">ナビゲーション エラーの詳細</param>
    Private Sub OnNavigationFailed(sender As Object, e As NavigationFailedEventArgs)
        ' The exception surfaces the failed page type instead of leaving a blank frame.
        Throw New Exception("Failed to load Page " + e.SourcePageType.FullName)
    End Sub

    ''' <summary>
    ''' アプリケーションの実行が中断されたときに呼び出されます。
    ''' アプリケーションの状態を保存するために使用します。
    ''' </summary>
    ''' <param name="sender">中断要求の送信元</param>
    ''' <param name="e">中断要求の詳細</param>
    Private Sub OnSuspending(sender As Object, e As SuspendingEventArgs) Handles Me.Suspending
        ' Any asynchronous state saving must finish before Complete is called, because
        ' suspension continues once the deferral completes.
        Dim deferral As SuspendingDeferral = e.SuspendingOperation.GetDeferral()
        deferral.Complete()
    End Sub
End Class
