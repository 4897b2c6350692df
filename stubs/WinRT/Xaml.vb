' Stand-in for the Windows Runtime's XAML framework: only what HospitalSearch calls; nothing is drawn.
' Application.Start is the host: it launches the app, shows the screen as text, reads the user's input.
Imports System.Reflection
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Controls.Primitives

Namespace Windows.UI.Xaml
    Public NotInheritable Class DependencyProperty
        Friend Sub New()
        End Sub
    End Class

    Public Class DependencyObject
        Private ReadOnly values As New Dictionary(Of DependencyProperty, Object)

        Public Sub SetValue(dp As DependencyProperty, value As Object)
            values(dp) = value
        End Sub

        Public Function GetValue(dp As DependencyProperty) As Object
            ' An unset property gives Nothing, not the Windows Runtime default value such as 0 for
            ' Canvas.Left.
            Return values.GetValueOrDefault(dp)
        End Function
    End Class

    Public Class FrameworkElement
        Inherits DependencyObject

        Public Property Width As Double
        Public Property Height As Double
        Public Property Parent As DependencyObject
    End Class

    Public Class RoutedEventArgs
    End Class

    Public Delegate Sub RoutedEventHandler(sender As Object, e As RoutedEventArgs)

    Public NotInheritable Class Window
        Public Shared Property Current As Window
        Public Property Content As FrameworkElement
        ''' <summary>
        ''' The size is fixed, whereas the Windows Runtime Bounds follow the real window.
        ''' </summary>
        Public ReadOnly Property Bounds As New Foundation.Rect With {.Width = 1366, .Height = 768}

        Friend ReadOnly SettingsPane As New ApplicationSettings.SettingsPane
        ' The x:Name elements that the user can type into or tap, and the popups that are open.
        Friend ReadOnly Named As New Dictionary(Of String, Object)
        Friend ReadOnly Popups As New List(Of Popup)

        ''' <summary>
        ''' Does nothing here; in the Windows Runtime it shows the window.
        ''' </summary>
        Public Sub Activate()
        End Sub
    End Class

    Public Class Application
        Public Event Suspending As ApplicationModel.SuspendingEventHandler

        Protected Overridable Sub OnLaunched(args As ApplicationModel.Activation.LaunchActivatedEventArgs)
        End Sub

        Public Shared Sub Start(callback As Func(Of Application))
            Window.Current = New Window
            callback().Run()
        End Sub

        Private Sub Run()
            ' PreviousExecutionState is never set, so each launch reports NotRunning.
            OnLaunched(New ApplicationModel.Activation.LaunchActivatedEventArgs With {.Arguments = String.Join(" ", Environment.GetCommandLineArgs().Skip(1))})
            Dim window = Xaml.Window.Current
            Dim line As String
            Do
                Console.WriteLine(CType(window.Content, Frame).Content.GetType().Name)
                For Each popup In window.Popups
                    Console.WriteLine($"Popup {popup.Child.GetType().Name} Left={popup.GetValue(Canvas.LeftProperty)} Width={popup.Width}")
                Next
                line = Console.ReadLine()
                If line Is Nothing Then Exit Do
                Dim name = line.Split("="c)(0)
                Dim element = window.Named.GetValueOrDefault(name)
                Dim command = window.SettingsPane.Commands.FirstOrDefault(Function(c) c.Label = line)
                If TypeOf element Is TextBox AndAlso line.Contains("=") Then
                    CType(element, TextBox).Text = line.Substring(name.Length + 1)
                ElseIf TypeOf element Is ButtonBase Then
                    CType(element, ButtonBase).OnClick()
                ElseIf line = "settings" Then
                    ApplicationSettings.SettingsPane.Show()
                ElseIf command IsNot Nothing Then
                    command.Invoked.Invoke(command)
                End If
            Loop
            RaiseEvent Suspending(Me, New ApplicationModel.SuspendingEventArgs)
        End Sub

        ' Makes the embedded .xaml's elements, fills the x:Name fields and joins the events to methods.
        Public Shared Sub LoadComponent(component As Object, resourceLocator As Uri)
            Using stream = component.GetType().Assembly.GetManifestResourceStream(resourceLocator.AbsolutePath.TrimStart("/"c))
                Load(component, XElement.Load(stream))
            End Using
        End Sub

        Private Shared Sub Load(component As Object, parent As XElement)
            For Each element In parent.Elements().Where(Function(e) Not e.Name.LocalName.Contains("."))
                Dim ns = element.Name.NamespaceName
                Dim fullName = If(ns.StartsWith("using:"), ns.Substring(6), "Windows.UI.Xaml.Controls") & "." & element.Name.LocalName
                Dim type = If(GetType(Window).Assembly.GetType(fullName), component.GetType().Assembly.GetType(fullName))
                Dim made = Activator.CreateInstance(type)
                ' Only x:Name and event attributes are used; other attributes such as Width or
                ' Text are ignored, though the Windows Runtime sets each as a property.
                For Each attribute In element.Attributes()
                    Dim [event] = type.GetEvent(attribute.Name.LocalName)
                    If attribute.Name = XName.Get("Name", "http://schemas.microsoft.com/winfx/2006/xaml") Then
                        component.GetType().GetField(attribute.Value, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).SetValue(component, made)
                        Window.Current.Named(attribute.Value) = made
                    ElseIf [event] IsNot Nothing Then
                        [event].AddEventHandler(made, [Delegate].CreateDelegate([event].EventHandlerType, component, attribute.Value))
                    End If
                Next
                Load(component, element)
            Next
        End Sub
    End Class
End Namespace
