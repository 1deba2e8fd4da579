Imports System.IO
Imports System.IO.Compression
Imports System.Text


''' <summary>
''' The System.IO.Compression deflate library is used to compress and decompress the required data.  
''' Compressed strings are stored as a base-64 string with a header on the front, so that compressed 
''' and uncompressed data can be told apart when it is sent back and forth from the server.
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXCompressionLibrary

    ''' <summary>
    ''' This function is used to check the file type to determine if we want to let 
    ''' it go through the compression process.
    ''' </summary>
    ''' <param name="Filename">The name of the file that we want to check the extension</param>
    ''' <returns>True if the file is a type that should be compressed, false otherwise</returns>
    ''' <remarks></remarks>
    Public Shared Function FileIsSuitableForCompression(ByVal Filename As String, ByVal FileSize As Long) As Boolean
        ' Any extension not listed below, including a path with no extension or one that
        ' GetExtension rejects, falls through and is treated as suitable for compression.
        Dim ext As String
        ext = ""
        Try
            ext = System.IO.Path.GetExtension(Filename)
        Catch ex As Exception
            ext = ""
        End Try
        If ext Is Nothing Then ext = ""
        ' Upper-casing makes the match case-insensitive, so ".jpg" and ".JPG" take the same
        ' branch.
        ext = ext.ToUpper.Trim()

        ' Do not compress graphical/image extensions
        Select Case ext
            Case ".TIF", ".TIFF", ".RAW", ".PNG", ".GIF", ".ICO", ".PPM", ".PGM", _
                 ".PBM", ".PNM", ".CGM", ".SVG", ".SWF", ".EPS", ".EMF", _
                 ".WMF"
                ' Do not compress graphical/image extensions
                Return False
            Case ".JPG", ".JPEG", ".JPE", ".BMP"
                ' Compress JPGs, etc., only if the file is 
                ' 100K or bigger; smaller and they don't
                ' reduce much
                If FileSize < 1024 * 100 Then
                    Return False
                End If
            Case ".EXE", ".COM"
                ' Compress EXEs only if the file is 
                ' 1Meg or more; smaller and they don't
                ' reduce much
                If FileSize < 1024 * 1024 Then
                    Return False
                End If
            Case ".ZIP", ".GZ"
                ' Do not compress zip files
                Return False
            Case ".PDF"
                ' Do not compress PDF files
                Return False
            Case ".WMV", ".MPG", ".MPEG", ".AVI"
                ' Do not compress movie files
                Return False
        End Select
        Return True
    End Function

    ''' <summary>Compresses a file's data.</summary> 
    ''' <param name="Filename">Filename of the file to compress</param>
    ''' <returns>Compressed data, or the original data if it was not compressed</returns>
    Public Overloads Shared Function CompressFile(ByVal Filename As String, ByVal blnOnlyCompressIfThereIsBenefit As Boolean) As Byte()
        Dim FS As FileStream = Nothing
        Try
            FS = New FileStream(Filename, FileMode.Open, FileAccess.Read, FileShare.Read)

            ' VB array bounds are upper indexes, so a 500-byte file needs New Byte(499); an
            ' empty file gives New Byte(-1), an empty array.
            Dim fsSize As Integer = FS.Length - 1
            Dim Data As Byte() = New Byte(fsSize) {}
            ' A single Read must return the whole file; a short read is raised as an error
            ' rather than retried.
            If FS.Read(Data, 0, Data.Length) <> Data.Length Then
                FS.Close()
                Throw New FENSALIXBusinessException("Could not read data from file '" & Filename & "'", Nothing)
            End If
            FS.Close()

            Data = CompressFileData(Data, Nothing, blnOnlyCompressIfThereIsBenefit)

            Return Data

        Catch ex As Exception
            ' The stream is closed on every failure path before the exception is rethrown
            ' unchanged.
            If FS IsNot Nothing Then
                FS.Close()
            End If
            Throw

        End Try
    End Function

    ''' <summary>Compresses a file's data.</summary> 
    ''' <param name="Filename">Filename of the file to compress</param>
    ''' <returns>Compressed data</returns>
    Public Overloads Shared Function CompressFile(ByVal Filename As String) As Byte()
        Return CompressFile(Filename, False)
    End Function


    ''' <summary>
    ''' These shared fields describe only the most recent call to CompressFileData or
    ''' DecompressFile and are reset at the start of each.
    ''' </summary>
    Private Shared m_WasLastFileActuallyCompressed As Boolean
    Private Shared m_LastCompressionRatio As Double = 0
    Public Shared ReadOnly Property GetCompressionRatioForLastCompressedFile() As Double
        Get
            Return m_LastCompressionRatio
        End Get
    End Property

    ''' <summary>
    ''' A percentage of the original size that compression must save before the compressed form
    ''' is kept; 10 means at least a 10% saving.
    ''' </summary>
    Private Shared m_dblOnlyCompressIfReducedByAtLeastPercent As Double = 10
    Public Shared Property OnlyCompressIfReducedByAtLeastPercent() As Double
        Get
            Return m_dblOnlyCompressIfReducedByAtLeastPercent
        End Get
        Set(ByVal value As Double)
            FENSALIXCheck.CheckCondition(value >= 0, "value must be at least 0")
            m_dblOnlyCompressIfReducedByAtLeastPercent = value
        End Set
    End Property

    Public Shared ReadOnly Property WasLastFileActuallyCompressed() As Boolean
        Get
            Return m_WasLastFileActuallyCompressed
        End Get
    End Property

    ''' <summary>
    ''' Bands switch at 1024, 1048576 and 1073741824 bytes; for example 1536 gives "1.5 KB" and
    ''' 1000 gives "1000 bytes".
    ''' </summary>
    Public Shared Function GetFileSizeDescription(ByVal intSizeBytes As Integer) As String
        Dim sb As New System.Text.StringBuilder
        If intSizeBytes < 1024 Then
            sb.Append(intSizeBytes)
            sb.Append(" byte")
            If intSizeBytes <> 1 Then sb.Append("s")
            Return sb.ToString
        End If
        If intSizeBytes < 1048576 Then
            sb.Append(Math.Round(intSizeBytes / 1024, 2))
            sb.Append(" KB")
            Return sb.ToString
        End If
        If intSizeBytes < 1073741824 Then
            sb.Append(Math.Round(intSizeBytes / 1048576, 2))
            sb.Append(" MB")
            Return sb.ToString
        End If
        'Return gigabytes
        sb.Append(Math.Round(intSizeBytes / 1073741824, 2))
        sb.Append(" GB")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns the compression ratio; that is, the ratio of original size 
    ''' divided by compressed size
    ''' </summary>
    ''' <param name="OriginalSize"></param>
    ''' <param name="CompressedSize"></param>
    ''' <returns>A decimal representing the ratio of original size to compressed size</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCompressionRatio(ByVal OriginalSize As Integer, ByVal CompressedSize As Integer) As Decimal
        ' For example 1000 original bytes compressed to 250 gives 4.
        Return CDec(OriginalSize / CompressedSize)
    End Function

    ''' <summary>
    ''' Returns either the compressed bytes, preceded by DataHeader when one is given, or the
    ''' original Data with no header, depending on whether compression paid off.
    ''' </summary>
    Public Overloads Shared Function CompressFileData(ByVal Data As Byte(), ByVal DataHeader As Byte(), ByVal blnOnlyCompressIfThereIsBenefit As Boolean) As Byte()
        ' Reset first so a call that keeps the original data never reports the previous call's
        ' ratio.
        m_LastCompressionRatio = 0S
        m_WasLastFileActuallyCompressed = False

        Dim intDataCountOriginal As Integer = Data.Length

        Dim DS As IO.Compression.DeflateStream = Nothing
        Dim ms As New MemoryStream
        ' The header goes into the stream ahead of the deflate output, so every length
        ' measured below includes it.
        If DataHeader IsNot Nothing Then
            ms.Write(DataHeader, 0, DataHeader.Length)
        End If
        Try
            Dim dblRatio As Double
            ' leaveOpen is True so that closing the deflate stream, which flushes its final
            ' block, leaves ms open to be read back.
            DS = New IO.Compression.DeflateStream(ms, CompressionMode.Compress, True)
            DS.Write(Data, 0, Data.Length)

            DS.Close()
            ' Rewind so the compressed bytes can be read from the start.
            ms.Position = 0
            If blnOnlyCompressIfThereIsBenefit Then
                ' Only use the compressed data if the compressed data is SMALLER than the uncompressed data
                If ms.Length < intDataCountOriginal Then
                    ' Negative when the output is smaller; for example 1000 bytes compressed
                    ' to 850 gives (850 - 1000) / 1000 * 100 = -15, a 15% saving, which passes
                    ' the default 10% limit.
                    dblRatio = ((ms.Length - intDataCountOriginal) / CDbl(intDataCountOriginal)) * 100
                    If dblRatio <= 0 AndAlso Math.Abs(dblRatio) > OnlyCompressIfReducedByAtLeastPercent Then
                        m_WasLastFileActuallyCompressed = True
                    End If
                End If
            Else
                m_WasLastFileActuallyCompressed = True
            End If

            ' When compression is not kept, Data still holds the caller's original bytes and
            ' is returned as is.
            If m_WasLastFileActuallyCompressed Then
                'Get the current compressed data from our stream
                Data = New Byte(ms.Length - 1) {}
                ms.Read(Data, 0, Data.Length)
                m_LastCompressionRatio = GetCompressionRatio(intDataCountOriginal, Data.Length)
            End If

        Catch ex As Exception

            'Cleanup
            If DS IsNot Nothing Then
                DS.Close()
            End If

        End Try
        Return Data
    End Function

    Public Overloads Shared Function CompressFileData(ByVal Data As Byte(), ByVal DataHeader As Byte()) As Byte()
        Return CompressFileData(Data, DataHeader, False)
    End Function

    ''' <summary>Decompresses a file's data.</summary>
    ''' <param name="Data">Compressed data buffer</param>
    ''' <param name="DataHeader">Header in front of the compressed data, if any</param>
    ''' <param name="DecompressedData">Receives the decompressed data</param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub DecompressFile(ByVal Data As Byte(), ByVal DataHeader As Byte(), ByRef DecompressedData As Byte())

        ' Decompressing also clears the last-compression state, so those properties never
        ' describe a decompression.
        m_LastCompressionRatio = 0S
        m_WasLastFileActuallyCompressed = False

        Dim ms As New MemoryStream
        ' The header bytes are skipped without being checked; Data must be at least as long as
        ' the header.
        If DataHeader IsNot Nothing Then
            ms.Write(Data, DataHeader.Length, Data.Length - DataHeader.Length)
        Else
            ms.Write(Data, 0, Data.Length)
        End If

        ms.Position = 0

        Dim DS As New IO.Compression.DeflateStream(ms, CompressionMode.Decompress)
        ReadBytesFromZIPStream(DS, DecompressedData)
        DS.Close()

    End Sub

    ''' <summary>Decompresses a file's data.</summary>
    ''' <param name="Data">Compressed data buffer</param>
    ''' <param name="Filename">Name of the file that will receive decompressed data</param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub DecompressFile(ByVal Data As Byte(), ByVal Filename As String)

        ' No header is expected here, so Data must be raw deflate output.
        Dim DecompressedData As Byte() = Nothing
        DecompressFile(Data, Nothing, DecompressedData)

        File.WriteAllBytes(Filename, DecompressedData)

    End Sub

    Private Shared Sub ReadBytesFromZIPStream(ByVal stm As Stream, ByRef Buffer As Byte())
        Dim mscopy As New MemoryStream
        FENSALIXStreamLibrary.StreamCopy(stm, mscopy)
        Buffer = mscopy.ToArray
    End Sub

    ''' <summary>
    ''' Default encoding used to convert strings to and from bytes for compression.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared m_enc As System.Text.Encoding
    ''' <summary>
    ''' Created on first use and then shared by every string conversion in this class.
    ''' </summary>
    Public Shared ReadOnly Property Encoding() As System.Text.Encoding
        Get
            If m_enc Is Nothing Then m_enc = New System.Text.UTF8Encoding(False)
            Return m_enc
        End Get
    End Property

    Public Shared Function StringToUncompressedBytes(ByVal Str As String) As Byte()
        Return Encoding.GetBytes(Str)
    End Function

    Public Shared Function UncompressedBytesToString(ByVal UncompressedByteData As Byte()) As String
        Return Encoding.GetString(UncompressedByteData, 0, UncompressedByteData.Length)
    End Function

    ''' <summary>
    ''' Ten bytes written in front of compressed byte arrays; IsDataCompressed compares the
    ''' first ten bytes of an array against this to tell compressed from plain data.
    ''' </summary>
    Private Shared m_CompressedBytesHeader As Byte() = New Byte(9) {}
    ''' <summary>
    ''' Compressed strings are this prefix followed by base-64 text.
    ''' </summary>
    Private Shared m_CompressedStringHeader As String = "~~"

    Public Overloads Shared Function CompressedBytesToString(ByVal UncompressedByteData As Byte()) As String
        Return m_CompressedStringHeader & Convert.ToBase64String(UncompressedByteData)
    End Function


    Public Shared Function StringToCompressedBytes(ByVal StrCompressed As String) As Byte()
        ' Drops exactly two characters, so this must stay in step with the length of
        ' m_CompressedStringHeader.
        StrCompressed = StrCompressed.Substring(2)
        Return Convert.FromBase64String(StrCompressed)
    End Function


    ''' <summary>
    ''' If the data string is not compressed, this function leaves the data as it is; if the data is compressed, the data is decompressed.
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns>The data in a decompressed state</returns>
    Public Overloads Shared Function EnsureDataIsDecompressed(ByVal Data As String) As String
        ' Detection is by prefix only, so any string beginning with the string header is taken
        ' as compressed.
        If IsDataCompressed(Data) Then
            Dim bytes As Byte() = StringToCompressedBytes(Data)
            Dim bytesDecompressed As Byte() = New Byte() {}
            ' No byte header is passed because the string form carries its header as text,
            ' already removed above.
            FENSALIXCompressionLibrary.DecompressFile(bytes, Nothing, bytesDecompressed)
            Data = FENSALIXCompressionLibrary.UncompressedBytesToString(bytesDecompressed)
        End If
        Return Data
    End Function

    ''' <summary>
    ''' If the data array is not compressed, this function leaves the data as it is; if the data is compressed, the data is decompressed.
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns>The data in a decompressed state</returns>
    Public Overloads Shared Function EnsureDataIsDecompressed(ByVal Data As Byte()) As Byte()
        If IsDataCompressed(Data) Then
            Dim bytesDecompressed As Byte() = New Byte() {}
            ' Byte arrays are compressed with the byte header in front, so it is skipped here.
            FENSALIXCompressionLibrary.DecompressFile(Data, m_CompressedBytesHeader, bytesDecompressed)
            Data = bytesDecompressed
        End If
        Return Data
    End Function

    ''' <summary>
    ''' If the data string is already compressed, this function leaves the data as it is; 
    ''' if the data is not compressed (and the compressed data is shorter than the uncompressed data), the data is compressed
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns>The data in a compressed state</returns>
    Public Overloads Shared Function EnsureDataIsCompressed(ByVal Data As String, ByVal blnOnlyCompressIfThereIsBenefit As Boolean) As String
        ' Nothing and empty strings are returned unchanged.
        If Len(Data) > 0 AndAlso Not IsDataCompressed(Data) Then
            Dim sCompressed = FENSALIXCompressionLibrary.CompressedBytesToString(FENSALIXCompressionLibrary.CompressFileData(FENSALIXCompressionLibrary.StringToUncompressedBytes(Data), Nothing, blnOnlyCompressIfThereIsBenefit))
            ' Lengths are compared in characters after base-64 encoding, which turns every 3
            ' bytes into 4 characters; for example 300 characters compressed to 150 bytes
            ' become 2 + 200 = 202 characters, which is kept.
            If Len(sCompressed) < Len(Data) Then Data = sCompressed
        End If
        Return Data
    End Function

    ''' <summary>
    ''' If the data string is already compressed, this function leaves the data as it is; 
    ''' if the data is not compressed (and the compressed data is shorter than the uncompressed data), the data is compressed
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns>The data in a compressed state</returns>
    Public Overloads Shared Function EnsureDataIsCompressed(ByVal Data As String) As String
        Return EnsureDataIsCompressed(Data, False)
    End Function

    ''' <summary>
    ''' If the data array is already compressed, this function leaves the data as it is; 
    ''' if the data is not compressed (and the compressed data is shorter than the uncompressed data), the data is compressed
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns>The data in a compressed state</returns>
    Public Overloads Shared Function EnsureDataIsCompressed(ByVal Data As Byte(), ByVal blnOnlyCompressIfThereIsBenefit As Boolean) As Byte()
        If Data IsNot Nothing AndAlso Not IsDataCompressed(Data) Then
            Dim compressed As Byte() = FENSALIXCompressionLibrary.CompressFileData(Data, m_CompressedBytesHeader, blnOnlyCompressIfThereIsBenefit)
            ' If CompressFileData kept the original bytes, the lengths are equal and Data is
            ' left as it was; otherwise the header counts towards the compressed length.
            If compressed.Length < Data.Length Then Data = compressed
        End If
        Return Data
    End Function

    Public Overloads Shared Function EnsureDataIsCompressed(ByVal Data As Byte()) As Byte()
        Return EnsureDataIsCompressed(Data, False)
    End Function

    Private Overloads Shared Function IsDataCompressed(ByVal Data As Byte()) As Boolean
        Dim CompressedHeader As Byte() = m_CompressedBytesHeader
        ' Arrays shorter than the header can never be compressed data.
        If Data Is Nothing OrElse Data.Length < CompressedHeader.Length Then
            Return False
        End If
        Dim HeaderData As Byte() = New Byte(CompressedHeader.Length - 1) {}
        Array.Copy(Data, HeaderData, CompressedHeader.Length)
        Return FENSALIXArrayLibrary.IsArrayEqual(Of Byte)(HeaderData, CompressedHeader)
    End Function

    Private Overloads Shared Function IsDataCompressed(ByVal Data As String) As Boolean
        If Len(Data) > 0 AndAlso Data.StartsWith(m_CompressedStringHeader) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Overloads Shared Function IsDataCompressed(ByVal Row As System.Data.DataRow, ByVal col As System.Data.DataColumn) As Boolean
        Dim ret As Boolean
        ' Deleted rows are skipped because reading the current value of a deleted DataRow
        ' raises an exception.
        If ShouldColumnBeCompressed(col) AndAlso Row.RowState <> DataRowState.Deleted Then
            col = FENSALIXDataSetLibrary.EnsureColumnIsFromTable(Row.Table, col)
            Dim obj As Object = Row.Item(col)
            If obj Is DBNull.Value Then obj = Nothing
            If col.DataType Is GetType(String) Then
                ret = IsDataCompressed(FENSALIXDataTypeConverter.Convert(Of String)(obj))
            ElseIf col.DataType Is GetType(Byte()) Then
                ret = IsDataCompressed(FENSALIXDataTypeConverter.Convert(Of Byte())(obj))
            Else
                ret = False
            End If
        Else
            ret = False
        End If
        Return ret
    End Function

    ''' <summary>
    ''' If the row column is a string or byte array and the data is compressed, the data is decompressed.
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <param name="col"></param>
    Public Overloads Shared Sub EnsureDataIsDecompressed(ByVal Row As System.Data.DataRow, ByVal col As System.Data.DataColumn)
        If ShouldColumnBeCompressed(col) Then
            col = FENSALIXDataSetLibrary.EnsureColumnIsFromTable(Row.Table, col)
            Dim obj As Object = Row.Item(col)
            If obj Is DBNull.Value Then obj = Nothing
            If col.DataType Is GetType(String) Then
                Dim Data As String = FENSALIXDataTypeConverter.Convert(Of String)(obj)
                Data = EnsureDataIsDecompressed(Data)
                FENSALIXDataSetLibrary.SetRowItemData(Row, col, Data)
            ElseIf col.DataType Is GetType(Byte()) Then
                Dim Data As Byte() = FENSALIXDataTypeConverter.Convert(Of Byte())(obj)
                Data = EnsureDataIsDecompressed(Data)
                FENSALIXDataSetLibrary.SetRowItemData(Row, col, Data)
            Else
                'Do nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' If the row column is a string or byte array and the data is not compressed, the data is compressed
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <param name="col"></param>
    Public Overloads Shared Sub EnsureDataIsCompressed(ByVal Row As System.Data.DataRow, ByVal col As System.Data.DataColumn)
        If ShouldColumnBeCompressed(col) Then
            col = FENSALIXDataSetLibrary.EnsureColumnIsFromTable(Row.Table, col)
            Dim obj As Object = Row.Item(col)
            If obj Is DBNull.Value Then obj = Nothing
            If col.DataType Is GetType(String) Then
                Dim Data As String = FENSALIXDataTypeConverter.Convert(Of String)(obj)
                ' Row values pass True, so a value is compressed only when it saves more than
                ' OnlyCompressIfReducedByAtLeastPercent.
                Data = EnsureDataIsCompressed(Data, True)
                FENSALIXDataSetLibrary.SetRowItemData(Row, col, Data)
            ElseIf col.DataType Is GetType(Byte()) Then
                Dim Data As Byte() = FENSALIXDataTypeConverter.Convert(Of Byte())(obj)
                Data = EnsureDataIsCompressed(Data, True)
                FENSALIXDataSetLibrary.SetRowItemData(Row, col, Data)
            Else
                'Do nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns true if the column should be compressed.  If the column is a string or byte() that should be compressed, 
    ''' the data in the column will contain both compressed and decompressed data at different times.  
    ''' The data is leaving the server typically in a compressed state; requesting data typically 
    ''' uncompressed it.
    ''' </summary>
    ''' <param name="col"></param>
    ''' <returns></returns>
    Public Shared Function ShouldColumnBeCompressed(ByVal col As System.Data.DataColumn) As Boolean
        ' Only a FENSALIXDataColumn with IsCompressed set qualifies; a plain DataColumn always
        ' returns False.
        Dim fensalixCol As FENSALIXDataColumn = TryCast(col, FENSALIXDataColumn)
        If fensalixCol IsNot Nothing AndAlso fensalixCol.IsCompressed Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Decompresses any data in the row that is in a column marked as compressed.  
    ''' If AcceptChanges is set and the row belongs to a FENSALIXDataSet, the changes are accepted on the row, 
    ''' so that the decompression is not seen as a change.
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <param name="AcceptChanges"></param>
    ''' <remarks></remarks>
    Public Overloads Shared Sub EnsureDataIsDecompressed(ByVal row As System.Data.DataRow, ByVal AcceptChanges As Boolean)
        'First, get a list of the columns that are compressed in the table
        Dim ColsToDecompress As New List(Of DataColumn)
        For Each col As DataColumn In row.Table.Columns
            If ShouldColumnBeCompressed(col) Then
                ColsToDecompress.Add(col)
            End If
        Next

        If ColsToDecompress.Count > 0 Then

            ' Second, decompress the columns in the current table
            Dim ds As FENSALIXDataSet = TryCast(row.Table.DataSet, FENSALIXDataSet)
            ' BeginLoadData turns off notifications, index maintenance and constraints while
            ' the values are rewritten.
            If AcceptChanges AndAlso ds IsNot Nothing Then ds.BeginLoadData()
            For Each col As DataColumn In ColsToDecompress
                EnsureDataIsDecompressed(row, col)
            Next
            If AcceptChanges AndAlso ds IsNot Nothing Then
                ' This accepts every pending change on the row, not only the decompression, so
                ' the row no longer shows as modified to the data set.
                row.AcceptChanges()
                ds.EndLoadData()
            End If

        End If
    End Sub

End Class
