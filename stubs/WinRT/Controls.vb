' Stand-in for the Windows Runtime's XAML controls and WinRTXamlToolkit's WebBrowser: only what
' HospitalSearch calls. Nothing is drawn and no page is fetched.
Imports Windows.UI.Xaml

Namespace Windows.UI.Xaml.Controls
    Public Class Grid
        Inherits FrameworkElement
    End Class

    Public Class StackPanel
        Inherits FrameworkElement
    End Class

    Public Class TextBlock
        Inherits FrameworkElement
    End Class

    Public Class TextBox
        Inherits FrameworkElement

        Public Property Text As String = ""
    End Class

    Public Class UserControl
        Inherits FrameworkElement
    End Class

    Public Class Page
        Inherits UserControl

        Public Property Frame As Frame

        Protected Friend Overridable Sub OnNavigatedTo(e As Navigation.NavigationEventArgs)
        End Sub
    End Class

    Public Class Frame
        Inherits FrameworkElement

        Public Property Content As Object

        ' Makes the page, shows it and hands it the parameter.
        Public Function Navigate(sourcePageType As Type, parameter As Object) As Boolean
            Dim page As Page = Activator.CreateInstance(sourcePageType)
            page.Frame = Me
            Content = page
            ' Only the parameter is passed and no back stack is kept, unlike the Windows Runtime
            ' Frame, which records each navigation for GoBack.
            page.OnNavigatedTo(New Navigation.NavigationEventArgs With {.Parameter = parameter})
            Return True
        End Function
    End Class

    Public Class Button
        Inherits Primitives.ButtonBase
    End Class

    Public Class HyperlinkButton
        Inherits Primitives.ButtonBase
    End Class

    Public Class Canvas
        Inherits FrameworkElement

        Public Shared ReadOnly Property LeftProperty As New DependencyProperty
        Public Shared ReadOnly Property TopProperty As New DependencyProperty
    End Class
End Namespace

Namespace Windows.UI.Xaml.Controls.Primitives
    Public Class ButtonBase
        Inherits FrameworkElement

        Public Event Click As RoutedEventHandler

        ' The user taps the button.
        Friend Sub OnClick()
            RaiseEvent Click(Me, New RoutedEventArgs)
        End Sub
    End Class

    Public NotInheritable Class Popup
        Inherits FrameworkElement

        Public Property IsLightDismissEnabled As Boolean

        Public Property Child As FrameworkElement
            Get
                Return popupChild
            End Get
            Set(value As FrameworkElement)
                popupChild = value
                value.Parent = Me
            End Set
        End Property
        Private popupChild As FrameworkElement

        ' An open popup is shown on the window.
        Public WriteOnly Property IsOpen As Boolean
            Set(value As Boolean)
                ' IsOpen is write-only here and raises no Opened or Closed event, unlike the
                ' Windows Runtime Popup.
                Window.Current.Popups.Remove(Me)
                If value Then Window.Current.Popups.Add(Me)
            End Set
        End Property
    End Class
End Namespace

Namespace Windows.UI.Xaml.Navigation
    Public NotInheritable Class NavigationEventArgs
        Public Property Parameter As Object
    End Class
End Namespace

Namespace WinRTXamlToolkit.Controls
    Public Class WebBrowser
        Inherits FrameworkElement

        ' Setting it shows the address that the browser would load.
        Public WriteOnly Property Source As Uri
            Set(value As Uri)
                Console.WriteLine("WebBrowser: " & value.AbsoluteUri)
            End Set
        End Property
    End Class
End Namespace
