Imports System.IO
Public Class FENSALIXStreamLibrary

    Public Shared Sub StreamCopy(ByVal streamIn As Stream, ByVal streamOut As Stream)
        FENSALIXCheck.CheckNotNothing(streamIn, "streamIn")
        FENSALIXCheck.CheckNotNothing(streamOut, "streamOut")

        '' Create a buffer to read chunks out of the one stream and put
        '' them into the output stream.
        Dim buffer(1023) As Byte

        '' Make sure to start reading at the beginning of the stream
        If streamIn.CanSeek Then
            ' Seekable input is rewound so its whole content is copied; other streams copy from
            ' their current position.
            streamIn.Position = 0
        End If

        Dim bytesRead As Integer
        Do
            bytesRead = streamIn.Read(buffer, 0, buffer.Length)
            ' Read may fill less than the buffer, so only bytesRead bytes are written.
            streamOut.Write(buffer, 0, bytesRead)

            '' When a read operation returns a 0 we have reached the end.
        Loop Until bytesRead = 0

        '' Shouldn't close the input steram or output stream here.
        '' That should be done by the caller.

    End Sub
End Class
