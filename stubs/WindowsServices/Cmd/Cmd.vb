' Stands in for cmd.exe /c with the two commands the installer hands it:
'   msiexec /i "x.msi" ... NAME="value" ...   installs the package's product: one named as the package file (x), with a
'                                             new product code, in services.xml's store; one already there is kept
'   msiexec /x{code} ... or /x "x.msi" ...    removes the product (1605 when it is not installed)
'   SC CREATE "name" start= auto binPath= "path" [obj= "account" password= "..."]   adds a stopped service
'   SC DELETE "name"                          removes it
' Everything asked is recorded in calls.log (ServiceStore.vb). Unknown commands exit 1.
Imports System.Text.RegularExpressions

Module Cmd

    Function Main() As Integer
        ' What follows "/c", as one line: the installer quotes the whole command and each value inside it, so
        ' the quotes pair up differently when the line is split into arguments; they are dropped and the
        ' pieces joined again.
        Dim args As String() = Environment.GetCommandLineArgs()
        Dim at As Integer = Array.FindIndex(args, Function(a) a.Equals("/c", StringComparison.OrdinalIgnoreCase))
        If at < 0 Then Return 1
        Dim line As String = Regex.Replace(String.Join(" ", args, at + 1, args.Length - at - 1).Replace("""", ""), "\s+", " ").Trim()
        ServiceStore.Record("cmd /c " & line)

        Dim tokens As New List(Of String)(line.Split(" "c))
        If tokens.Count < 3 Then Return 1

        Dim doc As Xml.XmlDocument = ServiceStore.Load()
        Select Case tokens(0).ToLowerInvariant()
            Case "msiexec"
                Dim target As String = Regex.Match(line, "^\S+ /[ix] ?(.*?)( /|$)", RegexOptions.IgnoreCase).Groups(1).Value
                Dim product As Xml.XmlElement = Nothing
                For Each node As Xml.XmlElement In doc.DocumentElement.SelectNodes("product")
                    If node.GetAttribute("code") = target OrElse node.GetAttribute("name") = IO.Path.GetFileNameWithoutExtension(target) Then product = node
                Next
                If tokens(1).StartsWith("/x", StringComparison.OrdinalIgnoreCase) Then
                    If product Is Nothing Then Return 1605 ' not installed
                    doc.DocumentElement.RemoveChild(product)
                ElseIf product Is Nothing Then
                    product = doc.CreateElement("product")
                    product.SetAttribute("code", Guid.NewGuid().ToString("B").ToUpperInvariant())
                    product.SetAttribute("name", IO.Path.GetFileNameWithoutExtension(target))
                    product.SetAttribute("package", target)
                    doc.DocumentElement.AppendChild(product)
                End If
            Case "sc"
                ' The name may hold spaces: it runs to the first "key= " or the end.
                Dim name As String = Regex.Match(line, "^\S+ \S+ (.*?)(?= \w+= |$)").Groups(1).Value
                Select Case tokens(1).ToLowerInvariant()
                    Case "create"
                        If ServiceStore.Find(doc, name) IsNot Nothing Then Return 1073 ' the service exists
                        Dim service As Xml.XmlElement = doc.CreateElement("service")
                        service.SetAttribute("name", name)
                        service.SetAttribute("status", "1")
                        ' "key= value" pairs; a value runs to the next key.
                        For Each m As Match In Regex.Matches(line, "(\w+)= (.*?)(?= \w+= |$)")
                            service.SetAttribute(m.Groups(1).Value.ToLowerInvariant(), m.Groups(2).Value)
                        Next
                        doc.DocumentElement.AppendChild(service)
                    Case "delete"
                        Dim service As Xml.XmlElement = ServiceStore.Find(doc, name)
                        If service Is Nothing Then Return 1060 ' no such service
                        doc.DocumentElement.RemoveChild(service)
                    Case Else
                        Return 1
                End Select
            Case Else
                Return 1
        End Select
        ServiceStore.Save(doc)
        Return 0
    End Function

End Module
