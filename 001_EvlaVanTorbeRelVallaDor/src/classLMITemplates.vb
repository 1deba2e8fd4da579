Imports System.Web
Imports System.Text.RegularExpressions

''' <summary>
''' Finds bracketed tags in text, splits each into a name and Name="Value" parameters, and
''' replaces it with HTML from its processor.
''' </summary>
Public Class CCCCAFTagExtractor

#Region "Public API Methods"
    'The main method that will be called from outside
#Region "Public API Methods"

    ''' <summary>
    ''' Escapes double quotes and square brackets so the value can sit inside a quoted tag
    ''' parameter without ending the value or the tag. He said "[x]" becomes He said
    ''' &amp;quot;&amp;#91;x&amp;#93;&amp;quot;. Nothing and empty both return "".
    ''' </summary>
    Public Shared Function SanitizeDataForCAFTag(ByVal strData As String) As String

        If Len(strData) = 0 Then
            Return ""
        Else
            strData = strData.Replace("""", "&quot;")
            strData = strData.Replace("[", "&#91;")
            strData = strData.Replace("]", "&#93;")
            Return strData
        End If

    End Function

    Public Shared Function GetCAFTags(ByVal strSourceText As String) As CCCCAFTag()

        Dim listCAFTags As New List(Of CCCCAFTag)
        Dim collMatches As Text.RegularExpressions.MatchCollection = FENSALIXGeneralDocumentRegExLibrary.CAFTagRegEx.Matches(strSourceText)
        Dim sbTag As New Text.StringBuilder

        For Each objMatch As Text.RegularExpressions.Match In collMatches
            If objMatch.Success = True Then
                ' Strip any HTML tags and line breaks out of the CAF Tag text
                sbTag.Clear()
                ' Markup is stripped from a copy only. The tag keeps objMatch.Index and Length
                ' from the raw text, so a later replacement also removes the markup that was
                ' inside the tag.
                sbTag.Append(CCCHTMLRegExLibrary.GenericHTMLTagRegEx.Replace(objMatch.Value, String.Empty))
                ' CR/LF pairs are replaced before lone CR or LF, so each pair becomes one
                ' space, not two.
                sbTag.Replace(vbCrLf, " ")
                sbTag.Replace(vbLf & vbCr, " ")
                sbTag.Replace(vbCr, " ")
                sbTag.Replace(vbLf, " ")

                If sbTag.Length > 4 Then
                    sbTag.RemoveBetween(0, 1)
                    sbTag.RemoveBetween(sbTag.Length - 2, sbTag.Length - 1)

                    ' The tag name runs up to the first space
                    Dim strTagName As String = Nothing
                    Dim intSpaceIndex As Integer = sbTag.IndexOf(" ", 0, True)
                    If intSpaceIndex >= 0 Then
                        strTagName = Trim(sbTag.SubString(0, intSpaceIndex))
                        ' The space is left at the start of the remainder. Parameter names are
                        ' trimmed when read, so it is not carried into them.
                        sbTag.Remove(0, intSpaceIndex)
                    Else
                        strTagName = Trim(sbTag.ToString)
                        sbTag.Clear()
                    End If

                    ' Matches whose name is blank after trimming are dropped here, so this
                    ' method never builds a CCCCAFTag with a blank name.
                    If Len(strTagName) > 0 Then
                        Dim listParameters As List(Of CCCCAFTagParameter) = Nothing
                        Dim intEqualsIndex As Integer
                        If sbTag.Length > 0 Then
                            intEqualsIndex = sbTag.IndexOf("=", 0, True)
                        Else
                            intEqualsIndex = -1
                        End If
                        Dim intStartIndex As Integer = 0
                        Dim objCAFTag As CCCCAFTag

                        ' Read each parameter of the form Name="Value"
                        Do While intEqualsIndex >= 0
                            ' The name is the text between the end of the previous value and
                            ' the next =, trimmed, so any stray text there becomes part of the
                            ' name.
                            Dim strParameterName As String = Trim(sbTag.SubStringBetween(intStartIndex, intEqualsIndex - 1))
                            intStartIndex = intEqualsIndex + 1
                            Dim intOpenQuoteIndex As Integer = sbTag.IndexOf("""", intStartIndex, True)
                            ' Values must be in double quotes. A missing opening or closing
                            ' quote ends parsing, and parameters already read are kept.
                            If intOpenQuoteIndex >= 0 Then
                                Dim intCloseQuoteIndex As Integer = sbTag.IndexOf("""", intOpenQuoteIndex + 1, True)
                                If intCloseQuoteIndex >= 0 Then
                                    Dim intValueStart As Integer = intOpenQuoteIndex + 1
                                    Dim intValueEnd As Integer = intCloseQuoteIndex - 1
                                    ' An empty value is skipped but parsing carries on:
                                    ' Name="" Size="2" yields only SIZE with value 2.
                                    If intValueEnd >= intValueStart Then
                                        Dim strParameterValue As String = sbTag.SubStringBetween(intValueStart, intValueEnd)
                                        Dim objParameter As New CCCCAFTagParameter(strParameterName, strParameterValue)
                                        If listParameters Is Nothing Then
                                            listParameters = New List(Of CCCCAFTagParameter)
                                        End If
                                        listParameters.Add(objParameter)
                                    End If
                                    ' Each pass either ends the loop or moves past the closing
                                    ' quote, so the loop always advances.
                                    intStartIndex = intCloseQuoteIndex + 1
                                    If intStartIndex >= sbTag.Length Then
                                        intEqualsIndex = -1
                                    Else
                                        intEqualsIndex = sbTag.IndexOf("=", intStartIndex, True)
                                    End If
                                Else
                                    intEqualsIndex = -1
                                End If
                            Else
                                intEqualsIndex = -1
                            End If
                        Loop

                        ' Nothing, not an empty array, is passed when no parameter was read;
                        ' the constructor then leaves its dictionary unset.
                        If listParameters Is Nothing Then
                            objCAFTag = New CCCCAFTag(objMatch.Index, objMatch.Length, strTagName, Nothing)
                        Else
                            objCAFTag = New CCCCAFTag(objMatch.Index, objMatch.Length, strTagName, listParameters.ToArray)
                        End If
                        listCAFTags.Add(objCAFTag)
                    End If
                End If
            End If
        Next objMatch

        Return listCAFTags.ToArray

    End Function

    ''' <summary>
    ''' Tags are found once, on the text as it was on entry, so HTML produced by a processor is
    ''' not scanned for further tags. Working backwards only holds because the matches come back
    ''' in ascending order and never overlap, so each replacement leaves earlier offsets
    ''' unchanged.
    ''' </summary>
    Public Shared Sub ParseAllCAFTagsInDocument(ByVal sbDocument As Text.StringBuilder)

        ' This method does not attempt to simplify the document before extracting the CAF Tags. If necessary,
        ' the calling code must perform this simplification to reduce the processing time

        Dim arrCAFTags() As CCCCAFTag = GetCAFTags(sbDocument.ToString)

        'NOTE: Don't go forwards from the first CAF tag to the last as this would mean that the location values expire
        '      as the string length of the document changes

        For intCount As Integer = arrCAFTags.Length - 1 To 0 Step -1

            ' This method first queries the CAF Tag Processor Factory method to see if it can return a class in
            ' order to process the specified CAF Tag. If not, the CAF Tag is ignored. 
            Dim objCAFTagProcessor As CCCbaseCAFTagProcessor = CCCCAFTagProcessorFactory.TryCreateCAFTagProcessor(arrCAFTags(intCount))

            ' If the factory could not return a CAF Tag Processor, ignore the CAF Tag
            If objCAFTagProcessor IsNot Nothing Then
                ' Get the text of the CAF Tag to use to replace the CAF Tag
                Dim strCAFTagHTML As String = objCAFTagProcessor.GetHTMLForCAFTag()

                ' Replace the CAF Tag with the generated text
                sbDocument.ModifyTextInRange(arrCAFTags(intCount).TagLocation, arrCAFTags(intCount).TagLength, strCAFTagHTML)
            End If
        Next intCount

    End Sub

#End Region

#End Region

End Class

'''<summary>
''' Represents a CAF tag of the form [CAFTag Name="value" Parameter="Parameter Value"]
''' </summary>
''' <remarks>Also handles opening/closing tags</remarks>
Public Class CCCCAFTag

    Private m_intTagLocation As Integer
    Private m_intTagLength As Integer
    Private m_strTagName As String
    Private m_Parameters As Dictionary(Of String, String)
    Private m_blnIsClosingTag As Boolean

    ''' <summary>
    ''' Constructs a CAF tag object
    ''' </summary>
    ''' <param name="intTagLocation">The location of the tag within the document</param>
    ''' <param name="intTagLength">The length of the tag</param>
    ''' <param name="strTagName">The name of the tag</param>
    ''' <param name="arrParameters">An array of parameters present in the tag with keys and values</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal intTagLocation As Integer, ByVal intTagLength As Integer, ByVal strTagName As String, ByVal ParamArray arrParameters() As CCCCAFTagParameter)

        ' Names are stored trimmed and upper case. A leading / or \ marks a closing tag and is
        ' removed before the second blank check, so a name of "/table" gives TagName TABLE and
        ' IsClosingTag True.
        m_intTagLocation = intTagLocation
        m_intTagLength = intTagLength
        m_strTagName = Trim(UCase(strTagName))

        'Check if the tag name provided is empty. If not, sanitise the tag name to see if this is a closing tag
        'fixing any spaces etc.
        FENSALIXCheck.CheckNotBlank(m_strTagName, "strTagName")
        If m_strTagName.StartsWith("/") = True OrElse m_strTagName.StartsWith("\") Then
            m_blnIsClosingTag = True
            m_strTagName = Trim(m_strTagName.Remove(0, 1))
            FENSALIXCheck.CheckNotBlank(m_strTagName, "strTagName")
        Else
            m_blnIsClosingTag = False
        End If

        'Make sure that there is not a nothing value in the params
        If arrParameters IsNot Nothing Then
            For Each objParam As CCCCAFTagParameter In arrParameters
                FENSALIXCheck.CheckCondition(objParam IsNot Nothing, "One of the parameters passed in to the constructor was nothing")
            Next
        End If

        'Construct a hash table with the keys being the parameter name in uppercase to ease searching
        'with the values being the parameter values

        If arrParameters IsNot Nothing AndAlso arrParameters.Length > 0 Then
            ' Later parameters with the same name overwrite earlier ones: Name="a" Name="b"
            ' stores NAME = b. The dictionary compares keys case-sensitively, so keys arrive
            ' upper case from CCCCAFTagParameter to match the UCase applied in
            ' FindParameterValue.
            m_Parameters = New Dictionary(Of String, String)

            For Each objParam As CCCCAFTagParameter In arrParameters
                If m_Parameters.ContainsKey(objParam.ParameterName) = True Then
                    m_Parameters(objParam.ParameterName) = objParam.ParameterValue
                Else
                    m_Parameters.Add(objParam.ParameterName, objParam.ParameterValue)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the location of the tag within a document
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TagLocation As Integer
        Get
            ' An offset into the text that was passed to GetCAFTags. It stays valid only while
            ' that text, up to this position, is unchanged.
            Return m_intTagLocation
        End Get
    End Property

    ''' <summary>
    ''' Returns the character length of the tag
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TagLength As Integer
        Get
            Return m_intTagLength
        End Get
    End Property

    ''' <summary>
    ''' Return the name of the tag
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TagName As String
        Get
            Return m_strTagName
        End Get
    End Property

    ''' <summary>
    ''' Searches and returns the value of a parameter that exists in the tag knowing the name
    ''' </summary>
    ''' <param name="strName">The name of the parameter being looked for</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property FindParameterValue(ByVal strName As String) As String
        Get
            ' Returns Nothing alike for a tag with no parameters, a blank name and an unknown
            ' name. Values come back HTML-encoded, as stored by CCCCAFTagParameter.
            If m_Parameters IsNot Nothing Then
                strName = Trim(UCase(strName))
                If Len(strName) > 0 Then
                    If m_Parameters.ContainsKey(strName) = True Then
                        Return m_Parameters(strName)
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns whether or not this is a closing/terminating tag
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsClosingTag As Boolean
        Get
            Return m_blnIsClosingTag
        End Get
    End Property

End Class

''' <summary>
''' Represents a parameter exisiting in a CAFTAg object
''' </summary>
''' <remarks></remarks>
Public Class CCCCAFTagParameter

    Private m_strParameterName As String
    Private m_strParameterValue As String

    ''' <summary>
    ''' Text matched by GenericEntityCharacterRegEx is copied unchanged, and every other
    ''' character is HTML-encoded one at a time, so an entity already in the value is not
    ''' encoded again. If that pattern matches &amp;amp;, "a&lt;b &amp;amp; c" becomes
    ''' "a&amp;lt;b &amp;amp; c". Nothing and empty both return "".
    ''' </summary>
    Public Shared Function SanitizeParameterValue(ByVal strValue As String) As String

        If Len(strValue) = 0 Then
            Return ""
        Else
            Dim sbResult As System.Text.StringBuilder = New Text.StringBuilder
            Dim collMatches As Text.RegularExpressions.MatchCollection = CCCHTMLRegExLibrary.GenericEntityCharacterRegEx.Matches(strValue)
            ' Starting at -1 makes the first gap begin at index 0. Matches arrive in ascending
            ' order without overlap, so each character between them is copied once.
            Dim intLastMatchEndIndex As Integer = -1

            For Each objMatch As Text.RegularExpressions.Match In collMatches

                If objMatch.Success = True Then
                    For intCount As Integer = intLastMatchEndIndex + 1 To objMatch.Index - 1
                        sbResult.Append(System.Net.WebUtility.HtmlEncode(strValue(intCount)))
                    Next intCount

                    sbResult.Append(objMatch.Value)

                    intLastMatchEndIndex = objMatch.Index + objMatch.Length - 1
                End If
            Next objMatch

            ' Copies whatever follows the last entity; with no matches this covers the whole
            ' value.
            For intCount As Integer = intLastMatchEndIndex + 1 To Len(strValue) - 1
                sbResult.Append(System.Net.WebUtility.HtmlEncode(strValue(intCount)))
            Next intCount

            Return sbResult.ToString
        End If
    End Function

    ''' <summary>
    ''' Constructs a parameter obnject
    ''' </summary>
    ''' <param name="strParameterName">The name of the parameter</param>
    ''' <param name="strParameterValue">The value of the parameter as it appears within the tag</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strParameterName As String, ByVal strParameterValue As String)
        ' Trimmed and upper-cased to agree with the keys CCCCAFTag looks up.
        m_strParameterName = Trim(UCase(strParameterName))
        FENSALIXCheck.CheckNotBlank(m_strParameterName, "strParameterName")
        ' The stored value is the encoded form; ParameterValue never returns the raw text.
        m_strParameterValue = SanitizeParameterValue(strParameterValue)

    End Sub

    ''' <summary>
    ''' Returns the name of the CAF tag parameter
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ParameterName As String
        Get
            Return m_strParameterName
        End Get
    End Property

    ''' <summary>
    ''' Returns the value of the CAF tag parameter
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ParameterValue As String
        Get
            Return m_strParameterValue
        End Get
    End Property

End Class

''' <summary>
''' Acts as a class housing the public properties and methods that a CAF Tag Processor must make available
''' </summary>
''' <remarks></remarks>
Public MustInherit Class CCCbaseCAFTagProcessor

#Region "Private Variables"

    Private m_CAFTag As CCCCAFTag = Nothing         ' Stores the CAF Tag for which this processor is
    ' producing output

#End Region

#Region "MustOverride Members"

    ''' <summary>
    ''' When overridden by a child class, gets whether or not the CAF Tag has a closing tag
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride ReadOnly Property CAFTagHasClosingTag As Boolean

    ''' <summary>
    ''' When overridden by a child class, gets the name of the CAF Tag to process
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride ReadOnly Property CAFTagExpectedName As String

    ''' <summary>
    ''' When overridden by a child class, gets the processed text for the CAF Tag in to an HTML format
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride Function GetHTMLForCAFTagCore() As String

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Creates a new instance of the CCCbaseCAFTagProcessor object
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub New()
    End Sub

#End Region

#Region "Protected Properties"

    ''' <summary>
    ''' Represents the CAFTag Passed in via the InitialiseWithCAFTag method
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected ReadOnly Property CAFTag As CCCCAFTag
        Get
            Return m_CAFTag
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Initialises the Document Generator with a CAF Tag for which to generate the HTML
    ''' </summary>
    ''' <param name="CAFTag">The CAF Tag to process</param>
    ''' <remarks></remarks>
    Public Sub InitialiseWithCAFTag(ByVal CAFTag As CCCCAFTag)
        ' Nothing is accepted and clears the stored tag, after which GetHTMLForCAFTag's check
        ' fails until a tag is set again. TagName is already upper case, hence the
        ' case-insensitive comparison.
        If CAFTag IsNot Nothing Then
            FENSALIXCheck.CheckCondition(String.Equals(CAFTag.TagName, CAFTagExpectedName, StringComparison.OrdinalIgnoreCase), "The CAFTag specified is not of the correct type")
        End If

        m_CAFTag = CAFTag
    End Sub

    ''' <summary>
    ''' Requests processing of the CAF Tag, and returns the resulting HTML to use as a replacement for the CAF Tag
    ''' </summary>
    ''' <returns>The HTML to use to replace the CAF Tag in the document</returns>
    ''' <remarks></remarks>
    Public Function GetHTMLForCAFTag() As String
        FENSALIXCheck.CheckCondition(CAFTag IsNot Nothing, "InitialiseWithCAFTag() has not been called with a non-null CAFTag specified")

        ' If the CAF Tag has no closing tag, a closing tag produces no output
        If CAFTagHasClosingTag = True OrElse CAFTag.IsClosingTag = False Then
            ' Reached for every opening tag, and for a closing tag only when the processor
            ' says its tag has one.
            Return GetHTMLForCAFTagCore()
        Else
            ' An empty result still replaces the closing tag's text in
            ' ParseAllCAFTagsInDocument, so the closing tag is removed from the document
            ' rather than left in it.
            Return ""
        End If
    End Function

#End Region

End Class
