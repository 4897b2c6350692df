Imports Windows.UI.Xaml.Controls

Public NotInheritable Class MainPage
    Inherits Page

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "ClickメソッドByXAML"
    Private Sub SearchButton_Click(sender As Object, e As Windows.UI.Xaml.RoutedEventArgs)
        ' WebBrowserPage shows the Bing search results for the text
        Me.Frame.Navigate(GetType(WebBrowserPage), SearchBox.Text)
    End Sub
#End Region

End Class
