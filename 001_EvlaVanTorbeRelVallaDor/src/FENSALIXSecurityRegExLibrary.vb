Imports System.Text.RegularExpressions

Public Class FENSALIXSecurityRegExLibrary

#Region "Private variables"
    Private Shared m_MD5RegEx As Regex = Nothing
    Private Shared m_PHPFRegex As Regex = Nothing
#End Region

#Region "Properties"
    ''' <summary>
    ''' Any 32-character hex string matches, not only MD5 output. $ also lets one trailing
    ''' newline through.
    ''' </summary>
    Public Shared ReadOnly Property MD5RegEx() As Regex
        Get
            If m_MD5RegEx Is Nothing Then
                m_MD5RegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateMD5RegEx(), True)
            End If
            Return m_MD5RegEx
        End Get
    End Property
    Public Shared ReadOnly Property PHPFRegex() As Regex
        Get
            If m_PHPFRegex Is Nothing Then
                m_PHPFRegex = FENSALIXRegExUtils.CreateRegExObject(GeneratePHPFRegEx, True)
            End If
            Return m_PHPFRegex
        End Get
    End Property
#End Region

#Region "Private Methods"
    Private Shared Function GenerateMD5RegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("^") 'Beginning of string
        strBuffer.Append("[a-fA-F0-9]{32}") ' 32 hexadecimal characters
        strBuffer.Append("$") 'End of string
        Return strBuffer.ToString
    End Function
    ''' <summary>
    ''' Requires "$", at least one character, "$", hex digits and "$" at the start, with no end
    ''' anchor. "$2y$10$rest" matches because "2y" fills the first part and "10" is hex.
    ''' </summary>
    Private Shared Function GeneratePHPFRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("^") 'Beginning of string
        strBuffer.Append("\$") 'one literal dollar character
        strBuffer.Append(".{1,}") 'one or more characters
        strBuffer.Append("\$") 'One literal dollar character
        strBuffer.Append("[a-fA-F0-9]{1,}") 'one or more hexadecimal characters
        strBuffer.Append("\$") 'one literal dollar character
        Return strBuffer.ToString
    End Function
#End Region
End Class
