' Stands in for IIS on this machine, which has none.
'   aspnet_regiis.exe install [WebRoot]  marks IIS 10 as installed in the registry (SOFTWARE\Microsoft\InetStp)
'                                        and creates the metabase the IIS:// stand-in reads, with site 1
'                                        "Default Web Site" rooted at WebRoot and the DefaultAppPool, and puts
'                                        itself as SystemRoot's Microsoft.NET\Framework(64)\v4.0.30319\aspnet_regiis.exe.
'   aspnet_regiis.exe <anything else>    stands in for the ASP.NET registration tool: records what it was asked.
' Both use the folder IIS_STANDIN_HOME names (default: the common application data folder's iis-standin).
Imports Microsoft.Win32

Module IISHost

    Function Main(ByVal Args As String()) As Integer
        Dim home As String = Environment.GetEnvironmentVariable("IIS_STANDIN_HOME")
        If String.IsNullOrEmpty(home) Then home = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "iis-standin")
        Directory.CreateDirectory(home)

        If Args.Length > 0 AndAlso Args(0) = "install" Then
            Dim webRoot As String = If(Args.Length > 1, Args(1), Path.Combine(home, "wwwroot"))
            Directory.CreateDirectory(webRoot)

            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\InetStp")
                key.SetValue("MajorVersion", 10, RegistryValueKind.DWord)
                key.SetValue("MinorVersion", 0, RegistryValueKind.DWord)
            End Using
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\InetStp\Components")
                key.SetValue("Metabase", 1, RegistryValueKind.DWord)
                key.SetValue("WindowsAuthentication", 1, RegistryValueKind.DWord)
            End Using

            Dim metabase As String = Path.Combine(home, "metabase.xml")
            If Not File.Exists(metabase) Then
                Dim doc As New Xml.XmlDocument
                doc.LoadXml("<metabase><node name=""W3SVC"" class=""IIsWebService""><node name=""1"" class=""IIsWebServer""><property name=""ServerComment"">Default Web Site</property><node name=""Root"" class=""IIsWebVirtualDir""><property name=""Path""/></node></node><node name=""AppPools"" class=""IIsApplicationPools""><node name=""DefaultAppPool"" class=""IIsApplicationPool""/></node></node></metabase>")
                doc.SelectSingleNode("//node[@name='Root']/property[@name='Path']").InnerText = webRoot
                doc.Save(metabase)
            End If
            ' This program also stands in for aspnet_regiis.exe under %SystemRoot%\Microsoft.NET.
            Dim systemRoot As String = Path.Combine(home, "Windows")
            For Each framework As String In New String() {"Framework", "Framework64"}
                Dim folder As String = Path.Combine(systemRoot, "Microsoft.NET", framework, "v4.0.30319")
                Directory.CreateDirectory(folder)
                File.Copy(Reflection.Assembly.GetExecutingAssembly().Location, Path.Combine(folder, "aspnet_regiis.exe"), True)
            Next
            Console.WriteLine("IIS stand-in installed: " & metabase)
            Console.WriteLine("SystemRoot=" & systemRoot)
            Return 0
        End If

        File.AppendAllText(Path.Combine(home, "calls.log"), String.Format("{0:s} aspnet_regiis {1}{2}", DateTime.Now, String.Join(" ", Args), Environment.NewLine))
        Return 0
    End Function

End Module
