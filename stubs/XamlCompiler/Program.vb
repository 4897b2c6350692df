' Stand-in for the XAML compiler of the Windows SDK, which can't be had here. For each .xaml file it
' writes <file>.g.vb: the x:Name fields, InitializeComponent and, for the Application, Sub Main.
' Arguments: the output folder, then the .xaml files.
Imports System.IO

Module Program
    ReadOnly X As XNamespace = "http://schemas.microsoft.com/winfx/2006/xaml"

    Sub Main(args As String())
        For Each file In args.Skip(1)
            Dim root = XElement.Load(file)
            Dim name = Path.GetFileName(file)
            Dim code As New List(Of String) From {"Partial Class " & root.Attribute(X + "Class").Value}
            For Each element In Elements(root).Where(Function(e) e.Attribute(X + "Name") IsNot Nothing)
                code.Add($"    {If(element.Attribute(X + "FieldModifier")?.Value, "Friend")} {element.Attribute(X + "Name").Value} As {TypeName(element.Name)}")
            Next
            code.Add("    Private Sub InitializeComponent()")
            code.Add($"        Global.Windows.UI.Xaml.Application.LoadComponent(Me, New Global.System.Uri(""ms-appx:///{name}""))")
            code.Add("    End Sub")
            If root.Name.LocalName = "Application" Then
                code.Add("    Shared Sub Main()")
                code.Add($"        Global.Windows.UI.Xaml.Application.Start(Function() New {root.Attribute(X + "Class").Value})")
                code.Add("    End Sub")
            End If
            code.Add("End Class")
            IO.File.WriteAllLines(Path.Combine(args(0), name & ".g.vb"), code)
        Next
    End Sub

    ' The elements below the root, leaving out property elements (Grid.RowDefinitions) and what they hold.
    Iterator Function Elements(parent As XElement) As IEnumerable(Of XElement)
        For Each element In parent.Elements().Where(Function(e) Not e.Name.LocalName.Contains("."))
            Yield element
            For Each child In Elements(element)
                Yield child
            Next
        Next
    End Function

    Function TypeName(name As XName) As String
        If name.NamespaceName.StartsWith("using:") Then Return "Global." & name.NamespaceName.Substring(6) & "." & name.LocalName
        Return "Global.Windows.UI.Xaml.Controls." & name.LocalName
    End Function
End Module
