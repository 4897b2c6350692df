' Page that, when navigated to with search text, points its WebBrowser1 control at the matching
' Bing results page.
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Navigation

Public NotInheritable Class WebBrowserPage
    Inherits Page

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnNavigatedTo(ByVal e As NavigationEventArgs)
        ' Show the Bing search results for the text passed in
        Dim searchString As String = DirectCast(e.Parameter, String)
        WebBrowser1.Source = New Uri("http://www.bing.com/search?q=" + Uri.EscapeDataString(searchString), UriKind.Absolute)
    End Sub
End Class
