' Stand-in for the Windows Runtime's app model and the Windows shell (Settings charm, default browser):
' only what HospitalSearch calls. Windows.UI.Xaml.Application.Start is the host that drives them.
Namespace Windows.Foundation
    Public Structure Rect
        Public Property Width As Double
        Public Property Height As Double
    End Structure
End Namespace

Namespace Windows.ApplicationModel
    Public Delegate Sub SuspendingEventHandler(sender As Object, e As SuspendingEventArgs)

    Public NotInheritable Class SuspendingEventArgs
        Public ReadOnly Property SuspendingOperation As New SuspendingOperation
    End Class

    Public NotInheritable Class SuspendingOperation
        Public Function GetDeferral() As SuspendingDeferral
            Return New SuspendingDeferral
        End Function
    End Class

    Public NotInheritable Class SuspendingDeferral
        Public Sub Complete()
            ' Only writes Suspended to the console; the Windows Runtime deferral tells the system
            ' that the app may now be suspended.
            Console.WriteLine("Suspended")
        End Sub
    End Class
End Namespace

Namespace Windows.ApplicationModel.Activation
    ''' <summary>
    ''' Two members only, numbered as in the Windows Runtime, which also has Running, Suspended and
    ''' ClosedByUser.
    ''' </summary>
    Public Enum ApplicationExecutionState
        NotRunning = 0
        Terminated = 3
    End Enum

    Public NotInheritable Class LaunchActivatedEventArgs
        Public Property Arguments As String
        Public Property PreviousExecutionState As ApplicationExecutionState
    End Class
End Namespace

Namespace Windows.UI.Popups
    Public Interface IUICommand
    End Interface

    Public Delegate Sub UICommandInvokedHandler(command As IUICommand)
End Namespace

Namespace Windows.UI.ApplicationSettings
    Public NotInheritable Class SettingsCommand
        Implements Popups.IUICommand

        Public ReadOnly Id As Object, Label As String, Invoked As Popups.UICommandInvokedHandler

        Public Sub New(settingsCommandId As Object, label As String, handler As Popups.UICommandInvokedHandler)
            Id = settingsCommandId
            Me.Label = label
            Invoked = handler
        End Sub
    End Class

    Public NotInheritable Class SettingsPaneCommandsRequest
        Public ReadOnly Property ApplicationCommands As New List(Of SettingsCommand)
    End Class

    Public NotInheritable Class SettingsPaneCommandsRequestedEventArgs
        Public ReadOnly Property Request As New SettingsPaneCommandsRequest
    End Class

    Public NotInheritable Class SettingsPane
        ' What the pane listed when it was last opened.
        Friend Commands As New List(Of SettingsCommand)

        Public Event CommandsRequested(sender As SettingsPane, args As SettingsPaneCommandsRequestedEventArgs)

        Public Shared Function GetForCurrentView() As SettingsPane
            Return Xaml.Window.Current.SettingsPane
        End Function

        ' Opens the pane: the app lists its commands.
        Public Shared Sub Show()
            GetForCurrentView().Open()
        End Sub

        Private Sub Open()
            Dim args As New SettingsPaneCommandsRequestedEventArgs
            RaiseEvent CommandsRequested(Me, args)
            Commands = args.Request.ApplicationCommands
            Console.WriteLine("Settings: " & String.Join(" | ", Commands.Select(Function(c) c.Label)))
        End Sub
    End Class
End Namespace

Namespace Windows.System
    Public NotInheritable Class Launcher
        ' The default browser: shows the address it would open.
        Public Shared Function LaunchUriAsync(uri As Uri) As Task(Of Boolean)
            Console.WriteLine("Launcher: " & uri.AbsoluteUri)
            ' Always succeeds at once; in the Windows Runtime the result is False when no app
            ' launches the address.
            Return Task.FromResult(True)
        End Function
    End Class
End Namespace
