Imports System.Text

Public Class FENSALIXCopyrightLibrary

#Region " Main CAF copyright "
    ''' <summary>
    ''' Holds the in-built Copyright year for the CAF.  There is another property to break down the year build by
    ''' a single product, <see cref="ProductCopyrightYear" />.  Access that instead if required.  This should only
    ''' be set for changes to the in-built CAF Copyright itself.  Most CAF form/webpage copyrights set at the product level.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared cintCAFCopyrightYear As Integer = FENSALIXDateTimeLibrary.Now.Year

    ''' <summary>
    ''' Gets the framework copyright - always the same.
    ''' </summary>
    ''' <returns>Copyright string.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCAFCopyright(ProductName As String, IsWindows As Boolean) As String
        ' Web output uses the HTML entity. Windows screens get the literal symbol, because
        ' they do not render entities.
        Dim strCopyrightSymbol As String = "&copy;"
        If IsWindows Then
            strCopyrightSymbol = "©"
        End If
        Return String.Format("{0} is powered by the Contoso Application Framework, {1} Fabrikam Holdings plc {2}. All rights reserved.", ProductName, strCopyrightSymbol, cintCAFCopyrightYear)
    End Function

    Public Shared Property ProductCopyrightYear As Nullable(Of Integer)
    Public Shared Function GetProductCopyright(ProductName As String, IsWindows As Boolean) As String
        Dim strCopyright As String
        Dim strCopyrightSymbol As String = "&copy;"
        If IsWindows Then
            strCopyrightSymbol = "©"
        End If
        ' ProductCopyrightYear wins only when set. The fallback field is read once, from
        ' FENSALIXDateTimeLibrary.Now, when this class is first used, so a date override
        ' active at that moment decides the year.
        Dim intCopyrightYearToUse As Integer = cintCAFCopyrightYear
        If ProductCopyrightYear.HasValue Then
            intCopyrightYearToUse = ProductCopyrightYear.Value
        End If
        strCopyright = String.Format("{0} {1} Fabrikam Holdings plc {2}. All rights reserved.", ProductName, strCopyrightSymbol, intCopyrightYearToUse)
        Return strCopyright
    End Function
#End Region

#Region " Additional copyright messages "
    ''' <summary>
    ''' Shared for the whole process, so added messages stay until the matching Clear method is
    ''' called.
    ''' </summary>
    Private Shared m_lstAdditionalWindowsCopyrightMessages As New List(Of String)
    Private Shared m_lstAdditionalWebCopyrightMessages As New List(Of String)

    Private Shared Sub AddAdditionalCopyrightMessageToStringBuilder(Message As String, AdditionalCopyright As StringBuilder, UseWebBRForSeparatorLines As Boolean)
        ' Separators go only between messages, never before the first. The built-in notice is
        ' always added first, so every added message gets a separator.
        If AdditionalCopyright.Length > 0 Then
            If UseWebBRForSeparatorLines Then
                AdditionalCopyright.Append("<br /><br />")
            Else
                AdditionalCopyright.AppendLine()
                AdditionalCopyright.AppendLine()
            End If
        End If
        AdditionalCopyright.Append(Message)
    End Sub

#Region " Functions only for Windows applications "
    Private Shared Sub AddStandardWindowsCopyright(AdditionalCopyright As StringBuilder)
        AddAdditionalCopyrightMessageToStringBuilder("Janus Windows Forms Controls © Janus Systems. http://www.janusys.com/", AdditionalCopyright, False)
    End Sub

    Public Shared Sub ClearAdditionalWindowsCopyrightMessages()
        m_lstAdditionalWindowsCopyrightMessages.Clear()
    End Sub

    Public Shared Sub AddAdditionalWindowsCopyrightMessage(Message As String)
        ' Trimmed before the blank check, so the check sees the trimmed text and the stored
        ' message has no surrounding spaces.
        Message = Trim(Message)
        FENSALIXCheck.CheckNotBlank(Message, "Message")
        m_lstAdditionalWindowsCopyrightMessages.Add(Message)
    End Sub

    Public Shared Function GetAdditionalCopyrightForWindows() As String
        Dim sbAdditionalCopyright As New StringBuilder
        AddStandardWindowsCopyright(sbAdditionalCopyright)
        ' The built-in notice always comes first, then added messages in the order they were
        ' added. Duplicates are kept.
        For Each strCopyright In m_lstAdditionalWindowsCopyrightMessages
            AddAdditionalCopyrightMessageToStringBuilder(strCopyright, sbAdditionalCopyright, False)
        Next
        Return sbAdditionalCopyright.ToString
    End Function
#End Region

#Region " Functions only for Web applications "
    Private Shared Sub AddStandardWebCopyright(AdditionalCopyright As StringBuilder)
        AddAdditionalCopyrightMessageToStringBuilder("Elmah &copy; Licenced under the Apache License, Version 2.0. http://www.apache.org/licenses/LICENSE-2.0", AdditionalCopyright, True)
    End Sub

    Public Shared Sub ClearAdditionalWebCopyrightMessages()
        m_lstAdditionalWebCopyrightMessages.Clear()
    End Sub

    Public Shared Sub AddAdditionalWebCopyrightMessage(Message As String)
        Message = Trim(Message)
        FENSALIXCheck.CheckNotBlank(Message, "Message")
        ' CRLF is replaced before the single characters, so a CRLF pair becomes one tag rather
        ' than two. An LF-CR pair is likewise turned into one tag.
        Message = Message.Replace(vbCrLf, "<br />").Replace(Chr(10) & Chr(13), "<br />").Replace(Chr(13), "<br />").Replace(Chr(10), "<br />")
        m_lstAdditionalWebCopyrightMessages.Add(Message)
    End Sub

    Public Shared Function GetAdditionalCopyrightForWeb() As String
        Dim sbAdditionalCopyright As New StringBuilder
        AddStandardWebCopyright(sbAdditionalCopyright)
        For Each strCopyright In m_lstAdditionalWebCopyrightMessages
            AddAdditionalCopyrightMessageToStringBuilder(strCopyright, sbAdditionalCopyright, True)
        Next
        Return sbAdditionalCopyright.ToString
    End Function
#End Region
#End Region

End Class
