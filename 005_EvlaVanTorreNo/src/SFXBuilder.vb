Imports Ionic.Zip
Imports System.Reflection
Public Class SFXBuilder
    Public Shared Sub Build(ByVal zip As ZipFile, ByVal Destination As String)
        Dim ass As Assembly = Assembly.GetAssembly(GetType(SFXProgress))

        Using DestinationStream As IO.FileStream = New IO.FileStream(Destination, IO.FileMode.Create)
            ' The first file of this assembly is the launcher, and the archive is appended after
            ' it, so the output runs as a program and also reads as a zip.
            Using SourceStream As IO.Stream = ass.GetFiles()(0)
                Dim buffer(3999) As Byte
                Dim count As Integer = 1
                While count <> 0
                    count = SourceStream.Read(buffer, 0, buffer.Length)
                    If (count <> 0) Then
                        DestinationStream.Write(buffer, 0, count)
                    End If
                End While
            End Using
            zip.Save(DestinationStream)
        End Using

    End Sub
End Class
