' Plain stand-in for the Windows Runtime application model: launch, suspension and language.
Namespace Windows.ApplicationModel

    Public Class SuspendingEventArgs
        Public ReadOnly Property SuspendingOperation As New SuspendingOperation
    End Class

    Public Class SuspendingOperation
        Public Function GetDeferral() As SuspendingDeferral
            Return New SuspendingDeferral
        End Function
    End Class

    Public Class SuspendingDeferral
        Public Sub Complete()
            ' Completing the deferral prints "Suspended" here, whereas the real Windows Runtime
            ' deferral writes nothing to the console.
            Console.WriteLine("Suspended")
        End Sub
    End Class
End Namespace

Namespace Windows.ApplicationModel.Activation

    Public Class LaunchActivatedEventArgs
        Public Property Arguments As String
        Public Property PreviousExecutionState As ApplicationExecutionState
    End Class

    Public Enum ApplicationExecutionState
        NotRunning
        Terminated
    End Enum
End Namespace

Namespace Windows.Globalization

    Public Class ApplicationLanguages
        Public Shared ReadOnly Property Languages As IReadOnlyList(Of String) = {CultureInfo.CurrentUICulture.Name}
    End Class
End Namespace
