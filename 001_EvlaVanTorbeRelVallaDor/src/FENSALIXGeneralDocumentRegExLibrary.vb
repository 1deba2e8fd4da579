''' <summary>
''' Lazily builds and caches shared Regex objects that find markup in document text: aggregate calls
''' such as "sum(", prefixes such as "data:", "envelope:", "systemvalue:" and "subreport:",
''' angle-bracket tags, "[[...]]" blocks and ", Format:" specifiers. Each property checks its shared
''' field and, while that field is Nothing, passes the pattern from its private Generate function to
''' FENSALIXRegExUtils.CreateRegExObject. No field is ever reset, so each pattern is turned into an
''' object once per process and the same instance is returned afterwards. CAFTagRegEx and
''' FormatSpecifierRegEx are the only two that pass a third True argument.
''' </summary>
Public Class FENSALIXGeneralDocumentRegExLibrary

#Region " Properties "

  ''' <summary>
  ''' Nothing until AggDataRegEx is first read. Every later read returns this same object.
  ''' </summary>
  Private Shared m_AggDataRegEx As System.Text.RegularExpressions.Regex = Nothing
  Public Shared ReadOnly Property AggDataRegEx() As System.Text.RegularExpressions.Regex
    Get
      If (m_AggDataRegEx Is Nothing) Then
        m_AggDataRegEx = FENSALIXRegExUtils.CreateRegExObject(FENSALIXGeneralDocumentRegExLibrary.GenerateAggDataRegEx, True)
      End If
      Return m_AggDataRegEx
    End Get
  End Property

  Private Shared m_NormDataRegEx As System.Text.RegularExpressions.Regex = Nothing
  Public Shared ReadOnly Property NormDataRegEx() As System.Text.RegularExpressions.Regex
    Get
      If (m_NormDataRegEx Is Nothing) Then
        m_NormDataRegEx = FENSALIXRegExUtils.CreateRegExObject(FENSALIXGeneralDocumentRegExLibrary.GenerateNormDataRegEx, True)
      End If
      Return m_NormDataRegEx
    End Get
  End Property

  Private Shared m_NormEnvelopeRegEx As System.Text.RegularExpressions.Regex = Nothing
  Public Shared ReadOnly Property NormEnvelopeRegEx() As System.Text.RegularExpressions.Regex
    Get
      If (m_NormEnvelopeRegEx Is Nothing) Then
        m_NormEnvelopeRegEx = FENSALIXRegExUtils.CreateRegExObject(FENSALIXGeneralDocumentRegExLibrary.GenerateNormEnvelopeRegEx, True)
      End If
      Return m_NormEnvelopeRegEx
    End Get
  End Property

  Private Shared m_SystemValueDataRegEx As System.Text.RegularExpressions.Regex = Nothing
  Public Shared ReadOnly Property SystemValueDataRegEx() As System.Text.RegularExpressions.Regex
    Get
      If (m_SystemValueDataRegEx Is Nothing) Then
        m_SystemValueDataRegEx = FENSALIXRegExUtils.CreateRegExObject(FENSALIXGeneralDocumentRegExLibrary.GenerateSystemValueDataRegEx, True)
      End If
      Return m_SystemValueDataRegEx
    End Get
  End Property

  Private Shared m_SubreportRegEx As System.Text.RegularExpressions.Regex = Nothing
  Public Shared ReadOnly Property SubreportRegEx() As System.Text.RegularExpressions.Regex
    Get
      If (m_SubreportRegEx Is Nothing) Then
        m_SubreportRegEx = FENSALIXRegExUtils.CreateRegExObject(FENSALIXGeneralDocumentRegExLibrary.GenerateSubreportRegEx, True)
      End If
      Return m_SubreportRegEx
    End Get
  End Property

  Private Shared m_DocumentTagRegEx As System.Text.RegularExpressions.Regex = Nothing
  Public Shared ReadOnly Property DocumentTagRegEx() As System.Text.RegularExpressions.Regex
    Get
      If (m_DocumentTagRegEx Is Nothing) Then
        m_DocumentTagRegEx = FENSALIXRegExUtils.CreateRegExObject(FENSALIXGeneralDocumentRegExLibrary.GenerateDocumentTagRegEx, True)
      End If
      Return m_DocumentTagRegEx
    End Get
  End Property

  Private Shared m_CAFTagRegEx As System.Text.RegularExpressions.Regex = Nothing
  Public Shared ReadOnly Property CAFTagRegEx() As System.Text.RegularExpressions.Regex
    Get
      If (m_CAFTagRegEx Is Nothing) Then
        ' Unlike the first six properties, this passes an extra True argument, as
        ' FormatSpecifierRegEx also does.
        m_CAFTagRegEx = FENSALIXRegExUtils.CreateRegExObject(FENSALIXGeneralDocumentRegExLibrary.GenerateCAFTagRegEx, True, True)
      End If
      Return m_CAFTagRegEx
    End Get
  End Property

  Private Shared m_FormatSpecifierRegEx As System.Text.RegularExpressions.Regex = Nothing
  Public Shared ReadOnly Property FormatSpecifierRegEx() As System.Text.RegularExpressions.Regex
    Get
      If (m_FormatSpecifierRegEx Is Nothing) Then
        m_FormatSpecifierRegEx = FENSALIXRegExUtils.CreateRegExObject(FENSALIXGeneralDocumentRegExLibrary.GenerateFormatSpecifierRegEx, True, True)
      End If
      Return m_FormatSpecifierRegEx
    End Get
  End Property

#End Region

#Region " Methods "

  ''' <summary>
  ''' Yields "(sum|count|max|min|avg)\(". Requiring the literal open parenthesis means "avg(Price)"
  ''' matches "avg(" with group 1 = "avg", while a bare word "count" with no parenthesis does not
  ''' match.
  ''' </summary>
  Private Shared Function GenerateAggDataRegEx() As String
    Dim sb As New System.Text.StringBuilder
    sb.Append("(")
    sb.Append("sum|count|max|min|avg")
    sb.Append(")")
    sb.Append("\(")
    Return sb.ToString
  End Function

  ''' <summary>
  ''' Yields "(data):". The pattern is unanchored, so it finds the prefix anywhere in the input, not
  ''' only at the start.
  ''' </summary>
  Private Shared Function GenerateNormDataRegEx() As String
    Dim sb As New System.Text.StringBuilder
    sb.Append("(")
    sb.Append("data")
    sb.Append(")")
    sb.Append(":")
    Return sb.ToString
  End Function

  Private Shared Function GenerateNormEnvelopeRegEx() As String
    Dim sb As New System.Text.StringBuilder
    sb.Append("(")
    sb.Append("envelope")
    sb.Append(")")
    sb.Append(":")
    Return sb.ToString
  End Function

  ''' <summary>
  ''' Yields "((systemvalue)|(systemvalue/quotes)|(systemvalue/noquotes)):". For
  ''' "systemvalue/quotes:" the first alternative matches "systemvalue" but then needs ":" and meets
  ''' "/". The engine backtracks into the second alternative, so group 1 becomes
  ''' "systemvalue/quotes".
  ''' </summary>
  Private Shared Function GenerateSystemValueDataRegEx() As String
    Dim sb As New System.Text.StringBuilder
    sb.Append("(")
    sb.Append("(")
    sb.Append("systemvalue")
    sb.Append(")")
    sb.Append("|")
    sb.Append("(")
    sb.Append("systemvalue/quotes")
    sb.Append(")")
    sb.Append("|")
    sb.Append("(")
    sb.Append("systemvalue/noquotes")
    sb.Append(")")
    sb.Append(")")
    sb.Append(":")
    Return sb.ToString
  End Function

  Private Shared Function GenerateSubreportRegEx() As String
    Dim sb As New System.Text.StringBuilder
    sb.Append("(")
    sb.Append("subreport")
    sb.Append(")")
    sb.Append(":")
    Return sb.ToString
  End Function

  ''' <summary>
  ''' Yields "&lt;[^&gt;]+&gt;". This matches "&lt;b&gt;" or "&lt;/p&gt;" but not "&lt;&gt;",
  ''' because at least one character other than "&gt;" is required.
  ''' </summary>
  Private Shared Function GenerateDocumentTagRegEx() As String
    Dim sb As New System.Text.StringBuilder
    sb.Append("<")
    sb.Append("[^>]+")
    sb.Append(">")
    Return sb.ToString
  End Function

  ''' <summary>
  ''' Yields "\[\[.*?(&lt;[^&gt;]*?&gt;)*?.*?\]\]". All the quantifiers are lazy, so a match runs
  ''' from "[[" only to the first following "]]". For example, "[[a]] x [[b]]" gives two matches
  ''' instead of one, and tags between the brackets, as in "[[&lt;b&gt;Name&lt;/b&gt;]]", stay
  ''' inside the match.
  ''' </summary>
  Private Shared Function GenerateCAFTagRegEx() As String
    Dim sb As New System.Text.StringBuilder
    sb.Append("\[\[")
    sb.Append(".*?")
    sb.Append("(")
    sb.Append("<[^>]*?>")
    sb.Append(")*?")
    sb.Append(".*?")
    sb.Append("\]\]")
    Return sb.ToString
  End Function

  ''' <summary>
  ''' Yields ",\s*Format\s*:", which accepts ", Format:" and ",Format :". The leading comma is part
  ''' of the match, so a match's Index points at the separating comma.
  ''' </summary>
  Private Shared Function GenerateFormatSpecifierRegEx() As String
    Dim sb As New System.Text.StringBuilder
    sb.Append(",")
    sb.Append("\s*")
    sb.Append("Format")
    sb.Append("\s*")
    sb.Append(":")
    Return sb.ToString
  End Function

#End Region

End Class
