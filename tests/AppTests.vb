Imports System.IO
Imports Xunit

' The host shares the console, so all tests stay in this one class and run one at a time.
Public Class AppTests
    ' Starts the app as its Sub Main does, with the lines as the user's input; returns what it showed.
    Private Shared Function Run(ParamArray input As String()) As String()
        Dim output As New StringWriter
        Console.SetIn(New StringReader(String.Join(vbLf, input)))
        Console.SetOut(output)
        Windows.UI.Xaml.Application.Start(Function() New HospitalSearch.App)
        Return output.ToString().Split(Environment.NewLine, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub LaunchShowsMainPageAndSuspendsAtTheEnd()
        Assert.Equal({"MainPage", "Suspended"}, Run())
    End Sub

    <Fact>
    Public Sub SearchShowsBingResultsForTheEscapedText()
        Assert.Equal({"MainPage", "MainPage",
                      "WebBrowser: http://www.bing.com/search?q=%E6%B8%8B%E8%B0%B7%20%E7%97%85%E9%99%A2%20%26%20%E5%86%85%E7%A7%91",
                      "WebBrowserPage", "Suspended"},
                     Run("SearchBox=渋谷 病院 & 内科", "SearchButton"))
    End Sub

    <Fact>
    Public Sub PrivacyPolicyOpensInTheDefaultBrowser()
        Assert.Equal({"MainPage", "Settings: このアプリについて | プライバシーポリシー", "MainPage",
                      "Launcher: http://www.privacy.example/policy/privacypolicy.htm", "MainPage", "Suspended"},
                     Run("settings", "プライバシーポリシー"))
    End Sub

    <Fact>
    Public Sub AboutPanelOpensOnTheRightAndBackReturnsToSettings()
        Assert.Equal({"MainPage", "Settings: このアプリについて | プライバシーポリシー", "MainPage",
                      "MainPage", "Popup AboutControl Left=1020 Width=346",
                      "Settings: このアプリについて | プライバシーポリシー", "MainPage", "Suspended"},
                     Run("settings", "このアプリについて", "backButton"))
    End Sub
End Class
