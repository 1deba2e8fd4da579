Imports System.Text.RegularExpressions

Public Class FENSALIXSpellCheckerRegExLibrary

#Region "Private variables"
    Private Shared m_HTMLTagsRegEx As Regex = Nothing
    Private Shared m_WordSplitRegEx As Regex = Nothing

    ''' <summary>
    ''' Inline tag names that WordSplitRegEx lets sit inside a word. They are pasted into the
    ''' pattern unescaped, so entries must hold no regex metacharacters.
    ''' </summary>
    Private Shared m_NonWordSplittingHTMLTags() As String = {"B", "I", "UL", "STRONG", "FONT", "SPAN", "U"}

    Private Shared m_DataTagRegEx As Regex = Nothing
    Private Shared m_NBSPRegEx As Regex = Nothing
    Private Shared m_HTMLEntityCharactersRegEx As Regex = Nothing

    Private Shared m_RTFRegExReplaceTags As Regex = Nothing
    Private Shared m_SpaceRTFRegEx As Regex = Nothing
    ''' <summary>
    ''' Control words inserted unescaped into SpaceRTFRegEx, under the same rule.
    ''' </summary>
    Private Shared m_SpaceRTFCodes() As String = {"par", "page", "sect", "cell"}
#End Region

#Region "Public Static Methods"
    Public Shared ReadOnly Property HTMLTagsRegEx() As Regex
        Get
            If m_HTMLTagsRegEx Is Nothing Then
                m_HTMLTagsRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateHTMLTagsRegEx(), True)
            End If
            Return m_HTMLTagsRegEx
        End Get
    End Property

    Public Shared ReadOnly Property WordSplitRegEx() As Regex
        Get
            If m_WordSplitRegEx Is Nothing Then
                m_WordSplitRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateWordSplitRegEx(), True)
            End If
            Return m_WordSplitRegEx
        End Get
    End Property

    Public Shared ReadOnly Property DataTagRegEx() As Regex
        Get
            If m_DataTagRegEx Is Nothing Then
                m_DataTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateDataTagRegEx(), True)
            End If
            Return m_DataTagRegEx
        End Get
    End Property

    Public Shared ReadOnly Property NBSPRegEx() As Regex
        Get
            If m_NBSPRegEx Is Nothing Then
                m_NBSPRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateNBSPRegEx(), False)
            End If
            Return m_NBSPRegEx
        End Get
    End Property

    Public Shared ReadOnly Property HTMLEntityCharactersRegEx() As Regex
        Get
            If m_HTMLEntityCharactersRegEx Is Nothing Then
                m_HTMLEntityCharactersRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateHTMLEntityCharactersRegEx(), True)
            End If
            Return m_HTMLEntityCharactersRegEx
        End Get
    End Property

    Public Shared ReadOnly Property RTFRegExReplaceTags() As Regex
        Get
            If m_RTFRegExReplaceTags Is Nothing Then
                m_RTFRegExReplaceTags = FENSALIXRegExUtils.CreateRegExObject(GenerateRTFRegExReplaceTags(), True)
            End If
            Return m_RTFRegExReplaceTags
        End Get
    End Property

    Public Shared ReadOnly Property SpaceRTFRegEx() As Regex
        Get
            If m_SpaceRTFRegEx Is Nothing Then
                m_SpaceRTFRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateSpaceRTFRegEx(), True)
            End If
            Return m_SpaceRTFRegEx
        End Get
    End Property
#End Region

#Region "Private Static Methods"
    ''' <summary>
    ''' Any "&lt;...&gt;" with no "&gt;" inside counts as a tag, so a bare "&lt;" in "a &lt; b
    ''' &gt; c" is taken up to the next "&gt;". "/{0,1}" adds nothing, since [^&gt;]* already
    ''' accepts "/".
    ''' </summary>
    Private Shared Function GenerateHTMLTagsRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("<") 'Start of tag
        strBuffer.Append("/{0,1}") ' zero or one closing slash
        strBuffer.Append("[^>]*") 'zero or more characters other than '>'
        strBuffer.Append(">") 'end of tag
        Return strBuffer.ToString
    End Function

    Private Shared Function GenerateWordSplitRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        ' A match cannot start inside an open tag, so attribute words such as "href" in "<a
        ' href=x>" are not taken as words. This variable-length lookbehind is checked only at
        ' the match start.
        strBuffer.Append("(?<!") 'NOT (negative lookbehind)
        strBuffer.Append("<") 'beginning of an HTML tag
        strBuffer.Append("[/]{0,1}") 'Zero or one '/'
        strBuffer.Append("[^>]*") 'Zero or more characters other than '>'
        strBuffer.Append(")") 'End lookbehind
        strBuffer.Append("(") 'Begin group01
        strBuffer.Append("<") 'Begin tag
        strBuffer.Append("(/){0,1}") 'group02 : zero or one '/'
        strBuffer.Append("(") 'Begin group03
        'These tags should not be split
        For i As Integer = 0 To m_NonWordSplittingHTMLTags.Length - 1
            If i > 0 Then
                strBuffer.Append("|")
            End If
            strBuffer.Append(m_NonWordSplittingHTMLTags(i))
        Next
        strBuffer.Append(")") 'End group03
        ' After the tag name the tag must close or be followed by whitespace, so "<BR>" or
        ' "<BODY>" is not taken as "<B>".
        strBuffer.Append("(") 'Begin group04
        strBuffer.Append("(") 'Begin part2
        strBuffer.Append(">") 'end tag with no attributes
        strBuffer.Append(")") 'End part2
        strBuffer.Append("|") '/or
        strBuffer.Append("(") 'Begin part3
        strBuffer.Append("\s") 'Hard space (whitespace)
        strBuffer.Append("[^>]*") 'zero or more words
        strBuffer.Append(">") 'end of tag
        strBuffer.Append(")") 'End part3
        strBuffer.Append(")") 'End group04
        strBuffer.Append("|") '/or
        ' Entities join the surrounding word, so "caf&eacute;" is one match, and so is
        ' "a&nbsp;b".
        strBuffer.Append("(") 'Begin group05
        strBuffer.Append("&") 'Begin html entity 'or'
        strBuffer.Append("[A-Z0-9#]+") 'Begin html entity 'or'
        strBuffer.Append(";") 'Begin html entity 'or'
        strBuffer.Append(")") 'End group05
        strBuffer.Append("|") '/or
        strBuffer.Append("(") 'Begin group06
        strBuffer.Append("[A-Za-z0-9_'’.À-ÿ]") 'one alpha, numeric, or apostrophe
        strBuffer.Append(")") 'End group06
        strBuffer.Append(")") 'End group01
        ' The + repeats group01 as a whole, so "<B>bo</B>ld" comes back as one match, tags
        ' included.
        strBuffer.Append("+") 'One or more words
        Return strBuffer.ToString
    End Function

    Private Shared Function GenerateDataTagRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        ' Lazy: stops at the first "&gt;", so "&lt;a&gt;&lt;b&gt;" gives two matches. At least
        ' one character must lie between.
        strBuffer.Append("(&lt;)") ' Begin tag
        strBuffer.Append(".+") 'Data value
        strBuffer.Append("?") 'as few characters as possible
        strBuffer.Append("(&gt;)") 'End tag
        Return strBuffer.ToString
    End Function

    Private Shared Function GenerateNBSPRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        ' Only these two spellings; the hex form "&#xA0;" is not matched.
        strBuffer.Append("(") 'Begin first or
        strBuffer.Append("&nbsp;") 'Space tag
        strBuffer.Append(")") 'End first or
        strBuffer.Append("|") '/Or
        strBuffer.Append("(") 'Begin second or
        strBuffer.Append("&#160;") 'Ascii space tag
        strBuffer.Append(")") 'End second or
        Return strBuffer.ToString
    End Function

    Private Shared Function GenerateHTMLEntityCharactersRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        ' At least one character must lie between "&" and ";", so "&;" does not match.
        strBuffer.Append("&") 'Start of an entity
        strBuffer.Append("[A-Z0-9#]+") 'One or more (numeric digits OR letters)
        strBuffer.Append(";") 'end of an entity
        Return strBuffer.ToString
    End Function

    ''' <summary>
    ''' An optional brace, up to two of \f \n \r, one or more control words like "\b" or
    ''' "\li-360", then the one whitespace or brace that ends them, which is consumed. "\'e9" is
    ''' not matched because the quote is outside the class.
    ''' </summary>
    Private Shared Function GenerateRTFRegExReplaceTags() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("(") 'begin group 1
        ' These braces are literal because they do not form a valid {n,m} quantifier.
        strBuffer.Append("}") 'one end bracket
        strBuffer.Append("|") '/or
        strBuffer.Append("{") 'one start bracket
        strBuffer.Append("|") '/or
        strBuffer.Append("}{") 'end start bracket
        strBuffer.Append(")") 'end group 1
        strBuffer.Append("{0,1}") 'zero or one bracket
        strBuffer.Append("[\f\n\r]{0,2}") 'zero or one line or page feed followed zero or one carriage return
        strBuffer.Append("(") 'begin group 2
        strBuffer.Append("\\") 'literal \
        strBuffer.Append("[a-z0-9A-Z\-]{1,}") 'one or more alpha chars, number chars or dash chars
        strBuffer.Append(")") 'end group 2
        strBuffer.Append("{1,}") 'one or more groups of 2
        strBuffer.Append("(") 'begin group 3 (or)
        strBuffer.Append("\s") 'whitespace character
        strBuffer.Append("|") '/or
        strBuffer.Append("(") 'begin group 4
        strBuffer.Append("{") 'single start backet ({)
        strBuffer.Append("|") '/or
        strBuffer.Append("}") 'single end backet (})
        strBuffer.Append("|") '/or
        strBuffer.Append("}{") 'end backet followed by a start backet
        strBuffer.Append(")") 'end group 4
        strBuffer.Append(")") 'end group 3
        Return strBuffer.ToString
    End Function


    ''' <summary>
    ''' Matches \par, \page, \sect or \cell, any control words chained after them, and one
    ''' whitespace, only when a letter, digit, apostrophe or backslash follows. "\pard " does
    ''' not match as "\par", because "d" is neither whitespace nor a backslash.
    ''' </summary>
    Private Shared Function GenerateSpaceRTFRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("(") 'begin group 1
        strBuffer.Append("\\") 'literal \
        strBuffer.Append("(") 'begin group 2
        For i As Integer = 0 To m_SpaceRTFCodes.Length - 1
            If i > 0 Then
                strBuffer.Append("|")
            End If
            strBuffer.Append("(")
            strBuffer.Append(m_SpaceRTFCodes(i))
            strBuffer.Append(")")
        Next
        strBuffer.Append(")") 'end group 2
        strBuffer.Append("(") 'begin group 3
        strBuffer.Append("(") 'begin group 4
        strBuffer.Append("}") 'one end bracket
        strBuffer.Append("|") '/or
        strBuffer.Append("{") 'one start bracket
        strBuffer.Append("|") '/or
        strBuffer.Append("}{") 'end start bracket
        strBuffer.Append(")") 'end group 4
        strBuffer.Append("{0,1}") 'zero or one bracket
        strBuffer.Append("[\f\n\r]{0,2}") 'zero or one line or page feed followed zero or one carriage return
        strBuffer.Append("(") 'begin group 5
        strBuffer.Append("\\") 'literal \
        strBuffer.Append("[a-z0-9A-Z\-]{1,}") 'one or more alpha chars, number chars or dash chars
        strBuffer.Append(")") 'end group 5
        strBuffer.Append("{1,}") 'one or more groups of 5
        strBuffer.Append(")") 'end group 3
        strBuffer.Append("*") 'zero or more groups of 3
        strBuffer.Append("\s") 'whitespace character
        strBuffer.Append(")") 'end group 1
        strBuffer.Append("(") 'begin group 6
        ' Checks the next character without consuming it. At the end of the text there is
        ' none, so nothing matches there.
        strBuffer.Append("?=") 'Lookahead
        strBuffer.Append("(") 'begin group 7
        strBuffer.Append("[A-Za-z0-9_'À-ÿ\\]{1}") 'one alpha, numeric, apostrophe or backslash
        strBuffer.Append(")") 'end group 7
        strBuffer.Append(")") 'end group 6
        Return strBuffer.ToString
    End Function
#End Region
End Class
