' User control shown in a popup; its back handler closes that popup and reopens the system
' settings pane.
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Controls.Primitives

Public NotInheritable Class AboutControl
    Inherits UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "ClickメソッドByXAML"
    Private Sub GoBack(sender As Object, e As Windows.UI.Xaml.RoutedEventArgs)
        ' Parent must be a Popup, as App.ShowAbout sets it, or the cast throws.
        CType(Me.Parent, Popup).IsOpen = False
        ' Returns the user to the settings list instead of the app.
        Windows.UI.ApplicationSettings.SettingsPane.Show()
    End Sub


    Private Sub HyperlinkButton_Click_1(sender As Object, e As Windows.UI.Xaml.RoutedEventArgs)

    End Sub

#End Region


End Class
