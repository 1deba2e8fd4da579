Imports Ionic.Zip

''' <summary>
''' Packs a folder into a self-extracting Setup.exe: SFXBuild.exe FOLDER SETUP.EXE
''' </summary>
Public Module SFXBuildCommand
    Public Sub Main(ByVal args As String())
        Using zip As New ZipFile()
            zip.AddDirectory(args(0))
            SFXBuilder.Build(zip, args(1))
        End Using
    End Sub
End Module
