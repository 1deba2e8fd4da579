' Provides cached, precompiled regular expressions for picking apart HTML markup and character
' entities, and for checking square-bracketed column names, plus helpers that build group code and
' mask e-mail addresses. Each public Shared property of the two library classes keeps its Regex in
' a private Shared field that stays Nothing until the first read. On that read, a private Generate
' function or an inline literal supplies the pattern text, and
' FENSALIXRegExUtils.CreateRegExObject compiles it. CreateRegExObject always adds
' RegexOptions.Compiled and can add IgnoreCase and Singleline. Every HTML property asks for
' IgnoreCase, the column-name properties do not, and only the head, script and style section
' properties use Singleline. No property depends on another being read first.
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Holds the HTML-oriented patterns; every property here is compiled case-insensitive.
''' </summary>
Public Class CCCHTMLRegExLibrary
#Region "Region: Core HTML Constructs"
#Region "Variable: OpeningHEADTagRegEx"
  ''' <summary>
  ''' Backing store for OpeningHEADTagRegEx, and the pattern for every m_ field below: Nothing means
  ''' the Regex has not been built yet, and once set it is kept for the life of the process and
  ''' never reset.
  ''' </summary>
  Private Shared m_OpeningHEADTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property OpeningHEADTagRegEx() As Regex
    Get
      ' This null check is the whole caching rule shared by every property in both library
      ' classes: the first read pays for building a compiled Regex, and later reads get the stored
      ' object back.
      If m_OpeningHEADTagRegEx Is Nothing Then
        m_OpeningHEADTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateOpeningHEADTagRegEx, True)
      End If
      Return m_OpeningHEADTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: ClosingHEADTagRegEx"
  Private Shared m_ClosingHEADTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property ClosingHEADTagRegEx() As Regex
    Get
      If m_ClosingHEADTagRegEx Is Nothing Then
        ' Yields (<( )*(/)( )*head( )*>): spaces are allowed after <, around the slash and before
        ' >, but no attributes, so "</ head >" matches and "</head x>" does not.
        m_ClosingHEADTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateClosingHEADTagRegEx, True)
      End If
      Return m_ClosingHEADTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: HEADSectionRegEx"
  Private Shared m_HEADSectionRegEx As Regex = Nothing

  Public Shared ReadOnly Property HEADSectionRegEx() As Regex
    Get
      If m_HEADSectionRegEx Is Nothing Then
        ' The third argument turns on Singleline so the section pattern's .* can run across line
        ' breaks; the opening and closing tag properties leave it off because their patterns
        ' contain no dot.
        m_HEADSectionRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateHEADSectionRegEx, True, True)
      End If
      Return m_HEADSectionRegEx
    End Get
  End Property
#End Region
#Region "Region: Core HTML Constructs - not for replacing"
#Region "Variable: OpeningScriptTagRegEx"
  Private Shared m_OpeningScriptTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property OpeningScriptTagRegEx() As Regex
    Get
      If m_OpeningScriptTagRegEx Is Nothing Then
        ' Built from "script", giving <( )*script([^>])*>, so it accepts attributes such as
        ' <script type="text/javascript">, whereas ScriptSectionRegEx needs the opening tag to be
        ' exactly <script>.
        m_OpeningScriptTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateOpeningScriptTagRegEx, True)
      End If
      Return m_OpeningScriptTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: ClosingScriptTagRegEx"
  Private Shared m_ClosingScriptTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property ClosingScriptTagRegEx() As Regex
    Get
      If m_ClosingScriptTagRegEx Is Nothing Then
        m_ClosingScriptTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateClosingScriptTagRegEx, True)
      End If
      Return m_ClosingScriptTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: ScriptSectionRegEx"
  Private Shared m_ScriptSectionRegEx As Regex = Nothing

  Public Shared ReadOnly Property ScriptSectionRegEx() As Regex
    Get
      If m_ScriptSectionRegEx Is Nothing Then
        ' Matches a script section only when its opening tag is the bare <script>, because
        ' GenerateHTMLSectionRegEx puts nothing but the name between < and >; groups 1 and 2 hold
        ' the opening and closing tags.
        m_ScriptSectionRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateScriptSectionRegEx, True, True)
      End If
      Return m_ScriptSectionRegEx
    End Get
  End Property
#End Region
#End Region
#Region "Variable: OpeningStyleTagRegEx"
  Private Shared m_OpeningStyleTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property OpeningStyleTagRegEx() As Regex
    Get
      If m_OpeningStyleTagRegEx Is Nothing Then
        m_OpeningStyleTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateOpeningStyleTagRegEx, True)
      End If
      Return m_OpeningStyleTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: ClosingStyleTagRegEx"
  Private Shared m_ClosingStyleTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property ClosingStyleTagRegEx() As Regex
    Get
      If m_ClosingStyleTagRegEx Is Nothing Then
        m_ClosingStyleTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateClosingStyleTagRegEx, True)
      End If
      Return m_ClosingStyleTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: StyleSectionRegEx"
  Private Shared m_StyleSectionRegEx As Regex = Nothing

  Public Shared ReadOnly Property StyleSectionRegEx() As Regex
    Get
      If m_StyleSectionRegEx Is Nothing Then
        m_StyleSectionRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateStyleSectionRegEx, True, True)
      End If
      Return m_StyleSectionRegEx
    End Get
  End Property
#End Region
#Region "Variable: OpeningTDTagRegEx"
  Private Shared m_OpeningTDTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property OpeningTDTagRegEx() As Regex
    Get
      If m_OpeningTDTagRegEx Is Nothing Then
        m_OpeningTDTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateOpeningTDTagRegEx, True)
      End If
      Return m_OpeningTDTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: BRTagRegEx"
  Private Shared m_BRTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property BRTagRegEx() As Regex
    Get
      If m_BRTagRegEx Is Nothing Then
        m_BRTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateBRTagRegEx, True)
      End If
      Return m_BRTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: LITagRegEx"
  Private Shared m_LITagRegEx As Regex = Nothing

  Public Shared ReadOnly Property LITagRegEx() As Regex
    Get
      If m_LITagRegEx Is Nothing Then
        m_LITagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateLITagRegEx, True)
      End If
      Return m_LITagRegEx
    End Get
  End Property
#End Region
#Region "Variable: OpeningDIVTagRegEx"
  Private Shared m_OpeningDIVTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property OpeningDIVTagRegEx() As Regex
    Get
      If m_OpeningDIVTagRegEx Is Nothing Then
        m_OpeningDIVTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateOpeningDIVTagRegEx, True)
      End If
      Return m_OpeningDIVTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: OpeningTRTagRegEx"
  Private Shared m_OpeningTRTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property OpeningTRTagRegEx() As Regex
    Get
      If m_OpeningTRTagRegEx Is Nothing Then
        m_OpeningTRTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateOpeningTRTagRegEx, True)
      End If
      Return m_OpeningTRTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: OpeningPTagRegEx"
  Private Shared m_OpeningPTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property OpeningPTagRegEx() As Regex
    Get
      If m_OpeningPTagRegEx Is Nothing Then
        m_OpeningPTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateOpeningPTagRegEx, True)
      End If
      Return m_OpeningPTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: GenericHTMLTagRegEx"
  Private Shared m_GenericHTMLTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property GenericHTMLTagRegEx() As Regex
    Get
      If m_GenericHTMLTagRegEx Is Nothing Then
        m_GenericHTMLTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateGenericHTMLTagRegEx, True)
      End If
      Return m_GenericHTMLTagRegEx
    End Get
  End Property
#End Region
#End Region
#Region "Region: Entity Characters"
#Region "Variable: NBSPEntityCharacterRegEx"
  Private Shared m_NBSPEntityCharacterRegEx As Regex = Nothing

  Public Shared ReadOnly Property NBSPEntityCharacterRegEx() As Regex
    Get
      If m_NBSPEntityCharacterRegEx Is Nothing Then
        m_NBSPEntityCharacterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateNBSPEntityCharacterRegEx, True)
      End If
      Return m_NBSPEntityCharacterRegEx
    End Get
  End Property
#End Region
#Region "Variable: BulletMarkEntityCharacterRegEx"
  Private Shared m_BulletMarkEntityCharacterRegEx As Regex = Nothing

  Public Shared ReadOnly Property BulletMarkEntityCharacterRegEx() As Regex
    Get
      If m_BulletMarkEntityCharacterRegEx Is Nothing Then
        m_BulletMarkEntityCharacterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateBulletMarkEntityCharacterRegEx, True)
      End If
      Return m_BulletMarkEntityCharacterRegEx
    End Get
  End Property
#End Region
#Region "Variable: LSAQUOEntityCharacterRegEx"
  Private Shared m_LSAQUOEntityCharacterRegEx As Regex = Nothing

  Public Shared ReadOnly Property LSAQUOEntityCharacterRegEx() As Regex
    Get
      If m_LSAQUOEntityCharacterRegEx Is Nothing Then
        m_LSAQUOEntityCharacterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateLSAQUOEntityCharacterRegEx, True)
      End If
      Return m_LSAQUOEntityCharacterRegEx
    End Get
  End Property
#End Region
#Region "Variable: RSAQUOEntityCharacterRegEx"
  Private Shared m_RSAQUOEntityCharacterRegEx As Regex = Nothing

  Public Shared ReadOnly Property RSAQUOEntityCharacterRegEx() As Regex
    Get
      If m_RSAQUOEntityCharacterRegEx Is Nothing Then
        m_RSAQUOEntityCharacterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateRSAQUOEntityCharacterRegEx, True)
      End If
      Return m_RSAQUOEntityCharacterRegEx
    End Get
  End Property
#End Region
#Region "Variable: TradeMarkEntityCharacterRegEx"
  Private Shared m_TradeMarkEntityCharacterRegEx As Regex = Nothing

  Public Shared ReadOnly Property TradeMarkEntityCharacterRegEx() As Regex
    Get
      If m_TradeMarkEntityCharacterRegEx Is Nothing Then
        m_TradeMarkEntityCharacterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateTradeMarkEntityCharacterRegEx, True)
      End If
      Return m_TradeMarkEntityCharacterRegEx
    End Get
  End Property
#End Region
#Region "Variable: FRASLEntityCharacterRegEx"
  Private Shared m_FRASLEntityCharacterRegEx As Regex = Nothing

  Public Shared ReadOnly Property FRASLEntityCharacterRegEx() As Regex
    Get
      If m_FRASLEntityCharacterRegEx Is Nothing Then
        m_FRASLEntityCharacterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateFRASLEntityCharacterRegEx, True)
      End If
      Return m_FRASLEntityCharacterRegEx
    End Get
  End Property
#End Region
#Region "Variable: LessThanEntityCharacterRegEx"
  Private Shared m_LessThanEntityCharacterRegEx As Regex = Nothing

  Public Shared ReadOnly Property LessThanEntityCharacterRegEx() As Regex
    Get
      If m_LessThanEntityCharacterRegEx Is Nothing Then
        m_LessThanEntityCharacterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateLessThanEntityCharacterRegEx, True)
      End If
      Return m_LessThanEntityCharacterRegEx
    End Get
  End Property
#End Region
#Region "Variable: GreaterThanEntityCharacterRegEx"
  Private Shared m_GreaterThanEntityCharacterRegEx As Regex = Nothing

  Public Shared ReadOnly Property GreaterThanEntityCharacterRegEx() As Regex
    Get
      If m_GreaterThanEntityCharacterRegEx Is Nothing Then
        m_GreaterThanEntityCharacterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateGreaterThanEntityCharacterRegEx, True)
      End If
      Return m_GreaterThanEntityCharacterRegEx
    End Get
  End Property
#End Region
#Region "Variable: CopyRightEntityCharacterRegEx"
  Private Shared m_CopyRightEntityCharacterRegEx As Regex = Nothing

  Public Shared ReadOnly Property CopyRightEntityCharacterRegEx() As Regex
    Get
      If m_CopyRightEntityCharacterRegEx Is Nothing Then
        m_CopyRightEntityCharacterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateCopyRightEntityCharacterRegEx, True)
      End If
      Return m_CopyRightEntityCharacterRegEx
    End Get
  End Property
#End Region
#Region "Variable: RegTradeMarkEntityCharacterRegEx"
  Private Shared m_RegTradeMarkEntityCharacterRegEx As Regex = Nothing

  Public Shared ReadOnly Property RegTradeMarkEntityCharacterRegEx() As Regex
    Get
      If m_RegTradeMarkEntityCharacterRegEx Is Nothing Then
        m_RegTradeMarkEntityCharacterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateRegTradeMarkEntityCharacterRegEx, True)
      End If
      Return m_RegTradeMarkEntityCharacterRegEx
    End Get
  End Property
#End Region
#Region "Variable: GenericEntityCharacterRegEx"
  Private Shared m_GenericEntityCharacterRegEx As Regex = Nothing

  Public Shared ReadOnly Property GenericEntityCharacterRegEx() As Regex
    Get
      If m_GenericEntityCharacterRegEx Is Nothing Then
        m_GenericEntityCharacterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateGenericEntityCharacterRegEx, True)
      End If
      Return m_GenericEntityCharacterRegEx
    End Get
  End Property
#End Region
#Region "Variable: OpeningBODYTagRegEx"
  Private Shared m_OpeningBODYTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property OpeningBODYTagRegEx() As Regex
    Get
      If m_OpeningBODYTagRegEx Is Nothing Then
        m_OpeningBODYTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateOpeningBODYTagRegEx, True)
      End If
      Return m_OpeningBODYTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: ClosingBODYTagRegEx"
  Private Shared m_ClosingBODYTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property ClosingBODYTagRegEx() As Regex
    Get
      If m_ClosingBODYTagRegEx Is Nothing Then
        m_ClosingBODYTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateClosingBODYTagRegEx, True)
      End If
      Return m_ClosingBODYTagRegEx
    End Get
  End Property
#End Region
#Region "Variable: LocateHREFTagsRegEx"
  Private Shared m_LocateHREFTagsRegEx As Regex = Nothing

  Public Shared ReadOnly Property LocateHREFTagsRegEx() As Regex
    Get
      If m_LocateHREFTagsRegEx Is Nothing Then
        m_LocateHREFTagsRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateLocateHREFTagsRegEx, True)
      End If
      Return m_LocateHREFTagsRegEx
    End Get
  End Property
#End Region
#Region "Variable: METATagRegEx"
  Private Shared m_METATagRegEx As Regex = Nothing

  Public Shared ReadOnly Property METATagRegEx() As Regex
    Get
      If m_METATagRegEx Is Nothing Then
        m_METATagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateMETATagRegEx, True)
      End If
      Return m_METATagRegEx
    End Get
  End Property
#End Region
#Region "Variable: XMLEncodingTagRegEx"
  Private Shared m_XMLEncodingTagRegEx As Regex = Nothing

  Public Shared ReadOnly Property XMLEncodingTagRegEx() As Regex
    Get
      If m_XMLEncodingTagRegEx Is Nothing Then
        m_XMLEncodingTagRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateXMLEncodingTagRegEx, True)
      End If
      Return m_XMLEncodingTagRegEx
    End Get
  End Property
#End Region
#End Region
#Region "Variable : ATagRegEx"
  Private Shared m_ATagRegEx As Regex = Nothing
  Public Shared ReadOnly Property ATagRegEx() As Regex
    Get
      If m_ATagRegEx Is Nothing Then
        ' The inline (?i) repeats the IgnoreCase that the True argument already sets. Group 1
        ' takes the attribute text and group 2 the shortest inner text up to the next </a>.
        ' Without Singleline the dot stops at line ends, so link text spanning lines is not
        ' matched. [^>]+ needs at least one character, so a bare <a> is skipped.
        m_ATagRegEx = FENSALIXRegExUtils.CreateRegExObject("(?i)<a([^>]+)>(.+?)</a>", True)
      End If
      Return m_ATagRegEx
    End Get
  End Property
#End Region
#Region "Variable: HREFLinkRegEx"
  Private Shared m_HREFLinkRegEx As Regex = Nothing
  Public Shared ReadOnly Property HREFLinkRegEx() As Regex
    Get
      If m_HREFLinkRegEx Is Nothing Then
        ' Finds the first quoted run of one or more characters and puts the text between the
        ' quotes in group 1. The opening and closing quote are matched independently, so "x' also
        ' counts, and an empty pair "" is not a match by itself.
        m_HREFLinkRegEx = FENSALIXRegExUtils.CreateRegExObject("[\""'](.+?)[\""']", True)
      End If
      Return m_HREFLinkRegEx
    End Get
  End Property
#End Region
#Region "Variable: AnchorRegEx"
  Private Shared m_AnchorRegEx As Regex = Nothing
  Public Shared ReadOnly Property AnchorRegEx() As Regex
    Get
      If m_AnchorRegEx Is Nothing Then
        ' Group 1 takes the name value with or without quotes, stopping at a quote, whitespace or
        ' >; for example, <a name="top"> and <A NAME=top> both give "top". The trailing .*?> then
        ' takes the rest of the tag.
        m_AnchorRegEx = FENSALIXRegExUtils.CreateRegExObject("<A[^>]+name=[\""']?([^\""'\s>]+).*?>", True)
      End If
      Return m_AnchorRegEx
    End Get
  End Property
#End Region
#Region "Variable: ImageTagRegEx"
  Private Shared m_ImageTagRegEx As Regex = Nothing
  Public Shared ReadOnly Property ImageTagRegEx() As Regex
    Get
      If m_ImageTagRegEx Is Nothing Then
        ' Group 1 is the src value. The quotes are required here, and the lazy .+? stops at the
        ' first following quote of either kind, so src="a.png" yields a.png.
        m_ImageTagRegEx = FENSALIXRegExUtils.CreateRegExObject("<img[^>]+src=[\""'](.+?)[\""'].*?>", True)
      End If
      Return m_ImageTagRegEx
    End Get
  End Property
#End Region
#Region "Region: Generator - helper procs - code"
#Region "Proc: GenerateOpeningTagRegEx"
  ''' <summary>
  ''' Builds &lt;( )*NAME([^&gt;])*&gt;: any spaces after &lt;, then the name, then any characters
  ''' up to the first &gt;. Nothing separates the name from the [^&gt;]* run, so for "p" the pattern
  ''' matches &lt;p&gt; and &lt;p class="x"&gt;, and also any tag whose name starts with p, such as
  ''' &lt;pre&gt;.
  ''' </summary>
  Private Shared Function GenerateOpeningTagRegEx(ByVal strTagName As String) As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    ' Chr(60) and Chr(62) are the < and > characters.
    objSBRegEx.Append(Chr(60))
    objSBRegEx.Append("( )*")
    objSBRegEx.Append(strTagName)
    objSBRegEx.Append("([^>])*")
    objSBRegEx.Append(Chr(62))

    Return objSBRegEx.ToString
  End Function
#End Region
#Region "Proc: GenerateClosingTagRegEx"
  ''' <summary>
  ''' Builds (&lt;( )*(/)( )*NAME( )*&gt;), wrapped in one outer group so the whole closing tag is
  ''' group 1; only spaces, not attributes, may appear inside the tag.
  ''' </summary>
  Private Shared Function GenerateClosingTagRegEx(ByVal strTagName As String) As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append("(")
    objSBRegEx.Append(Chr(60))
    objSBRegEx.Append("( )*")
    objSBRegEx.Append("(/)")
    objSBRegEx.Append("( )*")
    objSBRegEx.Append(strTagName)
    objSBRegEx.Append("( )*")
    objSBRegEx.Append(Chr(62))
    objSBRegEx.Append(")")

    Return objSBRegEx.ToString
  End Function
#End Region
#Region "Proc: GenerateHTMLSectionRegEx"
  ''' <summary>
  ''' Builds (&lt;NAME&gt;).*(&lt;/NAME&gt;), with no spaces or attributes allowed in either tag;
  ''' groups 1 and 2 hold the two tags, and the text between them is part of the match without being
  ''' captured.
  ''' </summary>
  Private Shared Function GenerateHTMLSectionRegEx(ByVal strTagName As String) As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append("(")
    objSBRegEx.Append(Chr(60))
    objSBRegEx.Append(strTagName)
    objSBRegEx.Append(Chr(62))
    objSBRegEx.Append(")")
    ' The section patterns are built with Singleline, so the dot crosses newlines and a section
    ' may span several lines. Because .* is greedy, the match runs from the first opening tag to
    ' the last closing tag in the text.
    objSBRegEx.Append(".*")
    objSBRegEx.Append("(")
    objSBRegEx.Append("</")
    objSBRegEx.Append(strTagName)
    objSBRegEx.Append(Chr(62))
    objSBRegEx.Append(")")

    Return objSBRegEx.ToString
  End Function
#End Region
#Region "Proc: GenerateOpeningHEADTagRegEx"
  ''' <summary>
  ''' Each one-line Generate function below passes a lower-case tag name to one of the three
  ''' builders; case does not matter because the properties compile with IgnoreCase.
  ''' </summary>
  Private Shared Function GenerateOpeningHEADTagRegEx() As String

    Return GenerateOpeningTagRegEx("head")

  End Function
#End Region
#Region "Proc: GenerateClosingHEADTagRegEx"
  Private Shared Function GenerateClosingHEADTagRegEx() As String

    Return GenerateClosingTagRegEx("head")

  End Function
#End Region
#Region "Proc: GenerateHEADSectionRegEx"
  Private Shared Function GenerateHEADSectionRegEx() As String

    Return GenerateHTMLSectionRegEx("head")

  End Function
#End Region
#Region "Region: Generator - Core potential sections - don't replace!"
#Region "Proc: GenerateOpeningScriptTagRegEx"
  Private Shared Function GenerateOpeningScriptTagRegEx() As String

    Return GenerateOpeningTagRegEx("script")

  End Function
#End Region
#Region "Proc: GenerateClosingScriptTagRegEx"
  Private Shared Function GenerateClosingScriptTagRegEx() As String

    Return GenerateClosingTagRegEx("script")

  End Function
#End Region
#Region "Proc: GenerateScriptSectionRegEx"
  Private Shared Function GenerateScriptSectionRegEx() As String

    Return GenerateHTMLSectionRegEx("script")

  End Function
#End Region
#End Region
#Region "Proc: GenerateOpeningStyleTagRegEx"
  Private Shared Function GenerateOpeningStyleTagRegEx() As String

    Return GenerateOpeningTagRegEx("style")

  End Function
#End Region
#Region "Proc: GenerateClosingStyleTagRegEx"
  Private Shared Function GenerateClosingStyleTagRegEx() As String

    Return GenerateClosingTagRegEx("style")

  End Function
#End Region
#Region "Proc: GenerateStyleSectionRegEx"
  Private Shared Function GenerateStyleSectionRegEx() As String

    Return GenerateHTMLSectionRegEx("style")

  End Function
#End Region
#Region "Proc: GenerateOpeningTDTagRegEx"
  Private Shared Function GenerateOpeningTDTagRegEx() As String

    Return GenerateOpeningTagRegEx("td")

  End Function
#End Region
#Region "Proc: GenerateBRTagRegEx"
  Private Shared Function GenerateBRTagRegEx() As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append(Chr(60))
    objSBRegEx.Append("( )*")
    objSBRegEx.Append("br")
    objSBRegEx.Append("( )*")
    objSBRegEx.Append("/?")
    objSBRegEx.Append("( )*")
    objSBRegEx.Append(Chr(62))
    Return objSBRegEx.ToString

  End Function
#End Region
#Region "Proc: GenerateLITagRegEx"
  ''' <summary>
  ''' Matches only a bare opening li tag with optional spaces, such as &lt; li &gt;; an li tag with
  ''' attributes or a closing &lt;/li&gt; is not matched.
  ''' </summary>
  Private Shared Function GenerateLITagRegEx() As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append(Chr(60))
    objSBRegEx.Append("( )*")
    objSBRegEx.Append("li")
    objSBRegEx.Append("( )*")
    objSBRegEx.Append(Chr(62))
    Return objSBRegEx.ToString

  End Function
#End Region
#Region "Proc: GenerateOpeningDIVTagRegEx"
  Private Shared Function GenerateOpeningDIVTagRegEx() As String

    Return GenerateOpeningTagRegEx("div")

  End Function
#End Region
#Region "Proc: GenerateOpeningTRTagRegEx"
  Private Shared Function GenerateOpeningTRTagRegEx() As String

    Return GenerateOpeningTagRegEx("tr")

  End Function
#End Region
#Region "Proc: GenerateOpeningPTagRegEx"
  Private Shared Function GenerateOpeningPTagRegEx() As String

    Return GenerateOpeningTagRegEx("p")

  End Function
#End Region
#Region "Proc: GenerateGenericHTMLTagRegEx"
  ''' <summary>
  ''' Builds &lt;[^&gt;]*&gt;, which runs from &lt; to the first following &gt; and so matches any
  ''' single tag, opening or closing; in "a&lt;b&gt;c&lt;/b&gt;" it finds "&lt;b&gt;" and then
  ''' "&lt;/b&gt;".
  ''' </summary>
  Private Shared Function GenerateGenericHTMLTagRegEx() As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append(Chr(60))
    objSBRegEx.Append("[^>]*")
    objSBRegEx.Append(Chr(62))
    Return objSBRegEx.ToString

  End Function
#End Region
#End Region
#Region "Region: Generator - Entity Characters"
#Region "Proc: GenerateNBSPEntityCharacterRegEx"
  ''' <summary>
  ''' The returned text is used as the pattern itself. None of the entity strings here contains a
  ''' regex metacharacter, so each matches literally, and with IgnoreCase "&amp;NBSP;" matches as
  ''' well.
  ''' </summary>
  Private Shared Function GenerateNBSPEntityCharacterRegEx() As String

    Return "&nbsp;"

  End Function
#End Region
#Region "Proc: GenerateBulletMarkEntityCharacterRegEx"
  Private Shared Function GenerateBulletMarkEntityCharacterRegEx() As String

    Return "&bull;"

  End Function
#End Region
#Region "Proc: GenerateLSAQUOEntityCharacterRegEx"
  Private Shared Function GenerateLSAQUOEntityCharacterRegEx() As String

    Return "&lsaquo;"

  End Function
#End Region
#Region "Proc: GenerateRSAQUOEntityCharacterRegEx"
  Private Shared Function GenerateRSAQUOEntityCharacterRegEx() As String

    Return "&rsaquo;"

  End Function
#End Region
#Region "Proc. GenerateTradeMarkEntityCharacterRegEx"
  Private Shared Function GenerateTradeMarkEntityCharacterRegEx() As String

    Return "&trade;"

  End Function
#End Region
#Region "Proc: GenerateFRASLEntityCharacterRegEx"
  Private Shared Function GenerateFRASLEntityCharacterRegEx() As String

    Return "&frasl;"

  End Function
#End Region
#Region "Proc: GenerateLessThanEntityCharacterRegEx"
  Private Shared Function GenerateLessThanEntityCharacterRegEx() As String

    Return "&lt;"

  End Function
#End Region
#Region "Proc: GenerateGreaterThanEntityCharacterRegEx"
  Private Shared Function GenerateGreaterThanEntityCharacterRegEx() As String

    Return "&gt;"

  End Function
#End Region
#Region "Proc: GenerateCopyRightEntityCharacterRegEx"
  Private Shared Function GenerateCopyRightEntityCharacterRegEx() As String

    Return "&copy;"

  End Function
#End Region
#Region "Proc: GenerateRegTradeMarkEntityCharacterRegEx"
  Private Shared Function GenerateRegTradeMarkEntityCharacterRegEx() As String

    Return "&reg;"

  End Function
#End Region
#Region "Proc: GenerateGenericEntityCharacterRegEx"
  ''' <summary>
  ''' Builds &amp;(.{2,6});, which covers every specific entity above, since their names run from
  ''' two to six characters. The greedy count can run past an inner semicolon: in "&amp;lt;&amp;gt;"
  ''' group 1 is "lt;&amp;gt" and the whole text is one match.
  ''' </summary>
  Private Shared Function GenerateGenericEntityCharacterRegEx() As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append("&")
    ' The dot takes any character except a newline, so the two to six characters between & and ;
    ' are not limited to letters. For "&amp;" group 1 is "amp", and for "&#169;" it is "#169".
    ' Names longer than six characters are not matched.
    objSBRegEx.Append("(.{2,6})")
    objSBRegEx.Append(";")

    Return objSBRegEx.ToString

  End Function
#End Region
#Region "Proc: GenerateOpeningBODYTagRegEx"
  ''' <summary>
  ''' Builds &lt;body[^&gt;]*&gt;, which allows attributes but, unlike the tags made by the helper
  ''' builders, no space between &lt; and body.
  ''' </summary>
  Private Shared Function GenerateOpeningBODYTagRegEx() As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append("<body")
    objSBRegEx.Append("[^>]*")
    objSBRegEx.Append(">")
    Return objSBRegEx.ToString

  End Function
#End Region
#Region "Proc: GenerateClosingBODYTagRegEx"
  ''' <summary>
  ''' Builds &lt;/body[^&gt;]*&gt;, so anything up to the next &gt; is accepted, for example
  ''' "&lt;/body &gt;".
  ''' </summary>
  Private Shared Function GenerateClosingBODYTagRegEx() As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append("</body")
    objSBRegEx.Append("[^>]*")
    objSBRegEx.Append(">")
    Return objSBRegEx.ToString

  End Function
#End Region
#Region "Proc: GenerateLocateHREFTagsRegEx"
  ''' <summary>
  ''' \"" in the VB string is the regex escape \" for a literal double quote.
  ''' </summary>
  Private Shared Function GenerateLocateHREFTagsRegEx() As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append("href=\""")
    objSBRegEx.Append(".+")
    ' Together with the previous append this forms the lazy .+?, so the match runs from href=" to
    ' the nearest later double quote, with at least one character between; single-quoted or
    ' unquoted values are not matched.
    objSBRegEx.Append("?")
    objSBRegEx.Append("\""")

    Return objSBRegEx.ToString

  End Function
#End Region
#Region "Proc: GenerateMETATagRegEx"
  ''' <summary>
  ''' Builds &lt;META [^&gt;]*charset=[^&gt;]*&gt;. A literal space must follow META, and charset=
  ''' may sit anywhere in the tag, so &lt;meta charset="utf-8"&gt; and &lt;meta
  ''' http-equiv="Content-Type" content="text/html; charset=utf-8"&gt; both match.
  ''' </summary>
  Private Shared Function GenerateMETATagRegEx() As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append("<META ")
    objSBRegEx.Append("[^>]*")
    objSBRegEx.Append("charset=")
    objSBRegEx.Append("[^>]*")
    objSBRegEx.Append(">")
    Return objSBRegEx.ToString

  End Function
#End Region
#Region "Proc: GenerateXMLEncodingTagRegEx"
  ''' <summary>
  ''' Builds (?&lt;=&lt;\?xml[^&gt;]*)encoding\s{0,1}=\s{0,1}"[^"]*"(?=\?&gt;). The lookbehind and
  ''' lookahead are not part of the match, so a replace swaps only the encoding="..." text and
  ''' leaves the rest of the declaration untouched.
  ''' </summary>
  Private Shared Function GenerateXMLEncodingTagRegEx() As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append("(")
    ' The .NET engine accepts this variable-length lookbehind. Because the run is [^>]*, it cannot
    ' reach back past a > into an earlier tag.
    objSBRegEx.Append("?<=")
    objSBRegEx.Append("<\?xml")
    objSBRegEx.Append("[^>]*")
    objSBRegEx.Append(")")
    objSBRegEx.Append("encoding")
    objSBRegEx.Append("\s{0,1}")
    objSBRegEx.Append("=")
    objSBRegEx.Append("\s{0,1}")
    objSBRegEx.Append("""")
    objSBRegEx.Append("[^""]*")
    objSBRegEx.Append("""")
    ' The lookahead needs ?> right after the closing quote, so encoding must be the last attribute
    ' with no space before ?>. In <?xml version="1.0" encoding="utf-8"?> the match is
    ' encoding="utf-8", but with standalone="yes" after it there is no match.
    objSBRegEx.Append("(")
    objSBRegEx.Append("?=")
    objSBRegEx.Append("\?>")
    objSBRegEx.Append(")")
    Return objSBRegEx.ToString

  End Function
#End Region
#End Region
End Class
''' <summary>
''' Patterns for checking and locating square-bracketed column names, all compiled case-sensitive.
''' That setting does not change their results, since the only letters in them appear as A-Z and a-z
''' together.
''' </summary>
Public Class CCCRDLRegExLibrary
#Region "Region: Variables"
#Region "Variable: ColumnNameValidChar1RegEx"
  Private Shared m_ColumnNameValidChar1RegEx As Regex = Nothing
  Public Shared ReadOnly Property ColumnNameValidChar1RegEx() As Regex
    Get
      If m_ColumnNameValidChar1RegEx Is Nothing Then
        m_ColumnNameValidChar1RegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateColumnNameValidChar1RegEx, False)
      End If
      Return m_ColumnNameValidChar1RegEx
    End Get
  End Property
#End Region
#Region "Variable: ColumnNameValidChar2RegEx"
  Private Shared m_ColumnNameValidChar2RegEx As Regex = Nothing
  Public Shared ReadOnly Property ColumnNameValidChar2RegEx() As Regex
    Get
      If m_ColumnNameValidChar2RegEx Is Nothing Then
        ' [[\]] is a class holding [ and an escaped ], so it matches one bracket of either kind;
        ' an unescaped [ is literal inside a class.
        m_ColumnNameValidChar2RegEx = FENSALIXRegExUtils.CreateRegExObject("[[\]]", False)
      End If
      Return m_ColumnNameValidChar2RegEx
    End Get
  End Property
#End Region
#Region "Variable: NameOnlyContainsInvalidCharactersRegEx"
  Private Shared m_NameOnlyContainsInvalidCharactersRegEx As Regex = Nothing
  Public Shared ReadOnly Property NameOnlyContainsInvalidCharactersRegEx() As Regex
    Get
      If m_NameOnlyContainsInvalidCharactersRegEx Is Nothing Then
        ' Matches only when the whole text is one or more non-alphanumeric characters: "__" and "[
        ' ]" match, "a_" does not, and an empty string does not because + needs at least one
        ' character.
        m_NameOnlyContainsInvalidCharactersRegEx = FENSALIXRegExUtils.CreateRegExObject("^[^A-Za-z0-9]+$", False)
      End If
      Return m_NameOnlyContainsInvalidCharactersRegEx
    End Get
  End Property
#End Region
#Region "Variable: ColumnNameRegEx"
  Private Shared m_ColumnNameRegEx As Regex = Nothing
  Public Shared ReadOnly Property ColumnNameRegEx() As Regex
    Get
      If m_ColumnNameRegEx Is Nothing Then
        m_ColumnNameRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateColumnNameRegEx, False)
      End If
      Return m_ColumnNameRegEx
    End Get
  End Property
#End Region
#End Region
#Region "Function: GenerateColumnNameValidChar1RegEx"
  ''' <summary>
  ''' Builds [^A-Za-z0-9\[\]]: one character that is not an ASCII letter, digit or square bracket,
  ''' such as the space and the hyphen in "[Unit Price-2]".
  ''' </summary>
  Private Shared Function GenerateColumnNameValidChar1RegEx() As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append("[")
    objSBRegEx.Append("^")
    objSBRegEx.Append("A-Za-z0-9\[\]")
    objSBRegEx.Append("]")

    Return objSBRegEx.ToString
  End Function
#End Region
#Region "Function: GenerateColumnNameRegEx"
  ''' <summary>
  ''' Builds \[[^\[]*\]: a [, then a run without another [, then a ]. Line breaks and ] may appear
  ''' inside the run, so "[Sales]" matches as is, "[A] and [B]" gives two matches, and "[A] x] y"
  ''' gives "[A] x]" because the greedy run backs off only to the last ] before the next [ or the
  ''' end.
  ''' </summary>
  Private Shared Function GenerateColumnNameRegEx() As String
    Dim objSBRegEx As StringBuilder

    objSBRegEx = New StringBuilder
    objSBRegEx.Append("\[")
    objSBRegEx.Append("[")
    objSBRegEx.Append("^")
    objSBRegEx.Append("\[")
    objSBRegEx.Append("]")
    objSBRegEx.Append("*")
    objSBRegEx.Append("\]")

    Return objSBRegEx.ToString
  End Function
#End Region
End Class
''' <summary>
''' Central factory for the cached Regex objects above, plus helpers that build pattern text or
''' apply a pattern directly.
''' </summary>
Public Class FENSALIXRegExUtils
  ''' <summary>
  ''' Creates a RegEx object with out of the box base options that are default for this application
  ''' </summary>
  ''' <param name="strRegEx">A string representing the RegEx pattern to use</param>
  ''' <param name="blnIgnoreCase">A boolean specifying whether the match should be case insensitive or not</param>
  ''' <returns>Returns a RegEx object</returns>
  ''' <remarks>
  ''' Changes
  ''' 
  ''' 21/03/2018   Added handling for RegExOptions.Compiled - List item #12
  ''' </remarks>
  Public Shared Function CreateRegExObject(ByVal strRegEx As String, ByVal blnIgnoreCase As Boolean) As Regex

    ' Forwards with Singleline off; most properties use this form.
    Return CreateRegExObject(strRegEx, blnIgnoreCase, False)

  End Function
#Region "Function: CreateRegExObject"
  ''' <summary>
  ''' Creates a RegEx object with out of the box base options that are default for this application
  ''' </summary>
  ''' <param name="strRegEx">A string representing the RegEx pattern to use</param>
  ''' <param name="blnIgnoreCase">A boolean specifying whether the match should be case insensitive or not</param>
  ''' <param name="blnSingleLineMode">A boolean specifying whether the match should run in single line mode</param>
  ''' <returns>Returns a RegEx object</returns>
  ''' <remarks>
  ''' Changes
  ''' 
  ''' 21/02/2018   Added handling for RegExOptions.Compiled - List item #12
  ''' 10/06/2021   To handle multiline for HTML mappings
  ''' </remarks>
  Public Shared Function CreateRegExObject(ByVal strRegEx As String, ByVal blnIgnoreCase As Boolean, ByVal blnSingleLineMode As Boolean) As Regex
    ' Each call builds a new compiled Regex, which costs more up front than an interpreted one;
    ' the library classes call this once per pattern and keep the result. An invalid pattern
    ' raises ArgumentException from the Regex constructor, which surfaces at the first read of the
    ' property.
    Dim objRegEx As Regex

    ' The four branches cover the four combinations of the two flags, and every branch includes
    ' BaseRegExOptions, so every Regex made here is compiled.
    If blnIgnoreCase Then
      If blnSingleLineMode Then
        objRegEx = New Regex(strRegEx, BaseRegExOptions Or RegexOptions.IgnoreCase Or RegexOptions.Singleline)
      Else
        objRegEx = New Regex(strRegEx, BaseRegExOptions Or RegexOptions.IgnoreCase)
      End If
    Else
      If blnSingleLineMode Then
        objRegEx = New Regex(strRegEx, BaseRegExOptions Or RegexOptions.Singleline)
      Else
        objRegEx = New Regex(strRegEx, BaseRegExOptions)
      End If
    End If
    Return objRegEx

  End Function
#End Region
#Region "Property: BaseRegExOptions"
  ''' <summary>
  ''' The options that every pattern from CreateRegExObject starts with. Changing this affects only
  ''' Regex objects built afterwards, not ones already stored in the Shared fields.
  ''' </summary>
  Private Shared ReadOnly Property BaseRegExOptions() As RegexOptions
    Get
      Return RegexOptions.Compiled
    End Get
  End Property
#End Region
#Region "Function: GenerateSimpleRegExGroupCode"
  ''' <summary>
  ''' Generates simple regex code for a given text and assigns it the specified back reference name.
  ''' </summary>
  ''' <param name="strBackReferenceName">
  ''' A string representing the name of the back reference to assign to the specified text. This should be blank if no back reference is needed.
  ''' </param>
  ''' <param name="strTextToMatch">
  ''' A string representing the text to match
  ''' </param>
  ''' <returns>
  ''' A string containing the specified Regex code.
  ''' </returns>
  ''' <remarks>
  ''' Inputs:       strBackReferenceName
  '''               strTextToMatch
  ''' </remarks>
  Public Shared Function GenerateSimpleRegExGroupCode(ByVal strBackReferenceName As String, ByVal strTextToMatch As String) As String
    Dim strRegExCode As String

    ' Len counts Nothing as zero, so a missing or all-space name takes the non-capturing branch.
    strBackReferenceName = Trim(strBackReferenceName)

    ' For example, ("year", "\d{4}") gives (?<year>\d{4}), which is read later through
    ' Groups("year"), and (" ", "\d{4}") gives (?:\d{4}), which groups without capturing. Neither
    ' argument is checked or escaped here: metacharacters in strTextToMatch keep their meaning,
    ' and an unusable name only surfaces when the pattern is compiled.
    If Len(strBackReferenceName) > 0 Then
      'Has a back reference Name
      strRegExCode = String.Format("(?<{0}>{1})", strBackReferenceName, strTextToMatch)
    Else
      'Has no back reference name
      strRegExCode = String.Format("(?:{0})", strTextToMatch)
    End If

    Return strRegExCode

  End Function
#End Region
  ''' <summary>
  ''' Hides most of an e-mail address by replacing matched runs with maskchar while keeping the
  ''' text's length.
  ''' </summary>
  Public Shared Function MaskEmail(ByVal str As String, ByVal maskchar As Char) As String
    Dim em_address As String = "(?<=[\w]{1})[\w-\._\+%\\]*(?=[\w]{1}@)|(?<=@[\w]{1})[\w-_\+%]*(?=\.)"
    ' Text without @ is masked entirely, character for character; with '*', "secret" becomes
    ' "******".
    If Not str.Contains("@") Then
      Return New String(maskchar, str.Length)
    Else
      ' dom holds the text before the first @.
      Dim dom As String = str.Split(New Char() {"@"c})(0)
      If dom.Length < 4 Then
        Return "*@*.*"
      End If
    End If
    ' The lambda serves as the MatchEvaluator: each match becomes maskchar repeated to the match's
    ' length, so the output is exactly as long as the input, and text outside the matches, such as
    ' the @ and the suffix after the dot, is copied unchanged.
    Return Regex.Replace(str, em_address, Function(m) New String(maskchar, m.Length))

  End Function
End Class
