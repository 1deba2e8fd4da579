''' <summary>
''' Shows a file row's size as a readable description. That is either the stored size or, when
''' ShowCompressedSize is set, the size divided by the row's compression ratio. Rows that are not
''' file rows receive no value at all.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> Public Class FENSALIXFileSizeField
    Inherits FENSALIXField

    Private m_blnShowCompressedSize As Boolean

    Protected Overrides Sub SetControlValue(ByVal ctl As Control, ByVal Value As Object, ByVal Row As DataRow, ByVal BoundColumnName As String, ByVal PlaceCursorAtEnd As Boolean)
        Dim objFile As EvlaVan.TorbeRel.VallaDor.FENSALIX_FileRow

        objFile = TryCast(Row, EvlaVan.TorbeRel.VallaDor.FENSALIX_FileRow)
        ' Mono's binding hands a null size on as DBNull (.NET's gives Nothing), which Len refuses (Type mismatch).
        If IsDBNull(Value) Then Value = Nothing

        If objFile IsNot Nothing Then
            If ShowCompressedSize Then
                ' Compressed size applies only to non-negative storage types other than database;
                ' otherwise the empty string below is shown. With Size 1000 and CompressionRatio
                ' 4, 250 is described; a ratio of 0 or less leaves the bound value unchanged.
                If objFile.FileStorageType >= 0 AndAlso objFile.FileStorageType <> EvlaVan.TorbeRel.VallaDor.FileStorageType.Database Then
                    If objFile.CompressionRatio > 0.0 Then
                        Value = objFile.Size / objFile.CompressionRatio
                    End If
                    Dim strSize As Object
                    ' A Nothing value has length 0 and is described as size 0; CInt rounds a
                    ' fractional result, so 1000 / 3 becomes 333.
                    strSize = EvlaVan.TorbeRel.VallaDor.FENSALIXCompressionLibrary.GetFileSizeDescription(CInt(IIf(Len(Value) = 0, 0, Value)))
                    MyBase.SetControlValue(ctl, strSize, Row, BoundColumnName, PlaceCursorAtEnd)
                    Return
                End If
                ' This field is never editable.  In compressed size mode, we don't display ANY value.
            End If

            If Not ShowCompressedSize Then
                Dim strSize As Object
                strSize = EvlaVan.TorbeRel.VallaDor.FENSALIXCompressionLibrary.GetFileSizeDescription(CInt(IIf(Len(Value) = 0, 0, Value)))
                MyBase.SetControlValue(ctl, strSize, Row, BoundColumnName, PlaceCursorAtEnd)
                Return
            End If

            ' Reached only in compressed mode for database-stored or negative storage types.
            MyBase.SetControlValue(ctl, "", Row, BoundColumnName, PlaceCursorAtEnd)

        End If
    End Sub

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Misc")> _
    <System.ComponentModel.Description("Shows the compressed size rather than the uncompressed size of the file.")> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property ShowCompressedSize() As Boolean
        Get
            ShowCompressedSize = m_blnShowCompressedSize
        End Get
        Set(ByVal value As Boolean)
            m_blnShowCompressedSize = value
        End Set
    End Property

End Class
