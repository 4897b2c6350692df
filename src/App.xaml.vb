Imports Windows.ApplicationModel.Activation
Imports Windows.UI.ApplicationSettings
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Controls.Primitives
Imports Windows.UI.Popups
Imports System.Net.Http 'Microsoft.Net.Http
Imports Windows.System


''' <summary>
''' Provides application-specific behavior to supplement the default Application class.
''' </summary>
Public NotInheritable Class App
    Inherits Application

#Region "Definitions..."
    ''' <summary>
    ''' These constants are both the command Ids and the values onSettingsCommand matches, so they
    ''' must stay distinct.
    ''' </summary>
    Private Const SID_About As String = "About" 'SettingsCommand id
    Private Const SLB_About As String = "このアプリについて"
    Private Const PRIVACY_POLICY As String = "プライバシーポリシー"
#End Region

    ''' <summary>
    ''' Initializes the singleton application object.  This is the first line of authored code
    ''' executed, and as such is the logical equivalent of main() or WinMain().
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Invoked when the application is launched normally by the end user.  Other entry points
    ''' will be used when the application is launched to open a specific file, to display
    ''' search results, and so forth.
    ''' </summary>
    ''' <param name="args">Details about the launch request and process.</param>
    Protected Overrides Sub OnLaunched(args As Windows.ApplicationModel.Activation.LaunchActivatedEventArgs)
        ' Content is Nothing on first launch; an existing Frame is reused instead of replaced.
        Dim rootFrame As Frame = CType(Window.Current.Content, Frame)

        'Page構築はここから
        SettingsLoad()

        If ( rootFrame Is Nothing) Then
            ' Create a Frame to act as the navigation context and navigate to the first page
            rootFrame = New Frame()
            If args.PreviousExecutionState = ApplicationExecutionState.Terminated Then
            End If

            Window.Current.Content = rootFrame
        End If

        If rootFrame.Content Is Nothing Then
            ' When the navigation stack isn't restored navigate to the first page,
            ' configuring the new page by passing required information as a navigation
            ' parameter
            If Not rootFrame.Navigate(GetType(MainPage), args.Arguments) Then
                Throw New Exception("Failed to create initial page")
            End If
        End If

        'Window.Current.Activate()一回のみ
        Window.Current.Activate()

    End Sub

    ''' <summary>
    ''' Invoked when application execution is being suspended.  Application state is saved
    ''' without knowing whether the application will be terminated or resumed with the contents
    ''' of memory still intact.
    ''' </summary>
    ''' <param name="sender">The source of the suspend request.</param>
    ''' <param name="e">Details about the suspend request.</param>
    Private Sub OnSuspending(sender As Object, e As Windows.ApplicationModel.SuspendingEventArgs) Handles Me.Suspending
        ' Any state saving goes between getting and completing the deferral, so suspension waits
        ' for it.
        Dim deferral As Windows.ApplicationModel.SuspendingDeferral = e.SuspendingOperation.GetDeferral()
        deferral.Complete()
    End Sub

    ''' <summary>
    ''' Registers the settings charm handler for the current view, before the user can open the
    ''' pane.
    ''' </summary>
    Sub SettingsLoad()
        Dim settingsPane As SettingsPane = SettingsPane.GetForCurrentView()
        AddHandler settingsPane.CommandsRequested, AddressOf onCommandsRequested
    End Sub

    ''' <summary>
    ''' One handler serves both commands; onSettingsCommand tells them apart by Id.
    ''' </summary>
    Private Sub onCommandsRequested(ByVal mySettingsPane As SettingsPane, ByVal args As SettingsPaneCommandsRequestedEventArgs)
        ' SettingsPaneからSettingsCommandが要求されたので追加する

        If args.Request.ApplicationCommands.Count = 0 Then 'コマンドが追加されていない場合のみ表示
            Dim eventHandler As UICommandInvokedHandler = New UICommandInvokedHandler(AddressOf onSettingsCommand)

            Dim mySettingsCommand As SettingsCommand
            mySettingsCommand = New SettingsCommand(SID_About, SLB_About, eventHandler)
            args.Request.ApplicationCommands.Add(mySettingsCommand)

            Dim PrivacyPolicy As SettingsCommand
            ' Here the Id and label are the same string, so renaming the label also changes the Id
            ' matched below.
            PrivacyPolicy = New SettingsCommand(PRIVACY_POLICY, PRIVACY_POLICY, eventHandler)
            args.Request.ApplicationCommands.Add(PrivacyPolicy)

        End If
    End Sub

    Private Sub onSettingsCommand(ByVal command As IUICommand)
        ' SettingsCommandが選択されたので、フライアウトを表示する
        Dim selectedCommand As SettingsCommand = command
        ' An Id matching neither constant does nothing.
        Select Case selectedCommand.Id.ToString
            Case SID_About
                ShowAbout()
            Case PRIVACY_POLICY
                PrivacyPolicyShow()
        End Select
    End Sub

    Private Sub ShowAbout()
        Dim DEFAULT_WIDTH As Double
        DEFAULT_WIDTH = 346


        ' SettingsFlyoutが起動しているときにコマンドが再利用されると
        ' SettingsFlyoutが閉じられてしまうので、Popupコントロールを使って表示する
        Dim aboutPopup = New Popup() With {.IsLightDismissEnabled = True, .Width = DEFAULT_WIDTH, .Height = Window.Current.Bounds.Height}
        ' The control gets the popup's size so it fills the whole panel.
        Dim myControl As AboutControl = New AboutControl() With {.Width = DEFAULT_WIDTH, .Height = Window.Current.Bounds.Height}
        aboutPopup.Child = myControl
        ' On a 1366-pixel-wide window the left edge is 1366 - 346 = 1020, pinning the panel to the
        ' right edge.
        aboutPopup.SetValue(Canvas.LeftProperty, Window.Current.Bounds.Width - DEFAULT_WIDTH)
        aboutPopup.SetValue(Canvas.TopProperty, 0)
        aboutPopup.IsOpen = True
    End Sub

    Private Async Sub PrivacyPolicyShow()
        ' Opens the policy in the default browser while the app keeps running.
        Await Launcher.LaunchUriAsync(New Uri("http://www.privacy.example/policy/privacypolicy.htm"))
    End Sub
End Class
