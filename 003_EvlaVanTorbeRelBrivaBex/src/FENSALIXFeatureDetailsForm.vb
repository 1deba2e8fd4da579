' Lets a development user view, generate, check and script the encrypted enabled key of one
' feature row. btnGenerateKey encrypts the code into the row's EncryptedEnabledKey. UpdateKeyField
' then shows those bytes in txtKey as a 0x-prefixed hex string, and btnCopyScript wraps that text
' in an SQL UPDATE on the clipboard. The m_IsChangedInCode flag is shared with txtKey_TextChanged,
' so text written by the code is not parsed back into the row but typed text is.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXFeatureDetailsForm

    ''' <summary>
    ''' True only while UpdateKeyField writes txtKey; the Finally resets it, so an exception cannot
    ''' leave the TextChanged handler switched off.
    ''' </summary>
    Private m_IsChangedInCode As Boolean = False

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_FeatureRow,
                                                  ByVal MakeFieldsReadOnly As Boolean)
        ' Outside the development environment a No access error is shown, and neither the base
        ' initialisation nor the key display runs.
        If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment Then
            MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

            '   ...Put code in here...that goes in the Find Details Populate
            UpdateKeyField()
        Else
            FENSALIXMessagePresentation.ShowExceptionMessage(New FENSALIXDataAccessException("No access", Nothing, Nothing, Nothing), Me, Me)
        End If
    End Sub

    Private Sub btnGenerateKey_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) Handles btnGenerateKey.Click
        '   Generate the key
        Dim aEncrypted() As Byte = FENSALIXDataEncryption.AESEncryptString(fldCode.Value.ToString)

        '   Set the value and update
        DataRow.EncryptedEnabledKey = aEncrypted
        UpdateKeyField()
    End Sub

    ''' <summary>
    ''' Update the key field to reflect the value in the data
    ''' </summary>
    Private Sub UpdateKeyField()
        m_IsChangedInCode = True
        Try
            Dim aString As String = ""

            If DataRow.EncryptedEnabledKey IsNot Nothing Then

                Dim aValue As String = System.Convert.ToBase64String(DataRow.EncryptedEnabledKey)

                aString = "0x"
                ' Each byte becomes two upper-case hex digits, so bytes 10 and 255 give "0x0AFF";
                ' a null key leaves the box empty.
                For Each aByte As Byte In DataRow.EncryptedEnabledKey
                    Dim aHex As String = aByte.ToString("X")
                    ' ToString("X") drops the leading zero below 16, so 10 gives "A", which is
                    ' padded to "0A".
                    If aHex.Length = 1 Then
                        aHex = "0" & aHex
                    End If
                    aString &= aHex
                Next
            End If

            txtKey.Text = aString
        Catch ex As Exception
            Throw
        Finally
            m_IsChangedInCode = False
        End Try
    End Sub

    Private Sub btnValdateKey_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) Handles btnValdateKey.Click
        ' The check decrypts the stored bytes and compares them with the row's Code, whereas
        ' generation encrypts the fldCode value.
        Dim aClear As String = FENSALIXDataEncryption.AESDecryptString(DataRow.EncryptedEnabledKey)

        If aClear = DataRow.Code Then
            FENSALIXMessagePresentation.ShowMessage("Code and Key are valid", "Valid", Me, btnValdateKey, MessageIconType.InfoMessage)
        Else
            FENSALIXMessagePresentation.ShowMessage("Code and Key are NOT valid", "Invalid", Me, btnValdateKey, MessageIconType.ErrorMessage)
        End If
    End Sub

    Private Sub txtKey_TextChanged(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) Handles txtKey.TextChanged
        ' Only user edits reach here: the text is read as Base64, and text that fails to decode
        ' clears the key to Nothing rather than keeping the old bytes.
        If Not m_IsChangedInCode Then
            Try
                Dim aKey As String = txtKey.Text
                Dim aBytes() As Byte = System.Convert.FromBase64String(aKey)

                DataRow.EncryptedEnabledKey = aBytes
            Catch ex As Exception
                DataRow.EncryptedEnabledKey = Nothing
            End Try
        End If
    End Sub

    Private Sub btnCopyScript_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs) Handles btnCopyScript.Click
        ' txtKey.Text goes into the SET clause unquoted as a binary literal, and quotes in the
        ' code are doubled, so O'Brien becomes 'O''Brien'.
        Dim aScript As String = "UPDATE [dbo].[_FENSALIX_Feature] " &
                                    vbNewLine &
                                    "SET [EncryptedEnabledKey] = " &
                                    txtKey.Text &
                                    " " &
                                    vbNewLine &
                                    "WHERE [Code]='" &
                                    DataRow.Code.Replace("'", "''") &
                                    "'"

        '   Copy to Clipboard
        Clipboard.SetText(aScript)

        '   Inform the USer via a Message
        FENSALIXMessagePresentation.ShowMessage("Copied SQL for updating Key for this code to the Clipboard" & vbNewLine & vbNewLine & aScript, "Copied", Me, btnCopyScript, MessageIconType.InfoMessage)
    End Sub

End Class
