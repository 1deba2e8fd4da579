Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Global.mshtml

    <ComImport, Guid("626FC520-A41E-11CF-A731-00A0C9082637"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
    Public Interface IHTMLDocument
    End Interface

    <ComImport, Guid("3050F1DA-98B5-11CF-BB82-00AA00BDCE0B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
    Public Interface HTMLAnchorElement
        <DispId(-2147417085)>
        Property innerText() As <MarshalAs(UnmanagedType.BStr)> String
        <DispId(-2147417084)>
        Property outerHTML() As <MarshalAs(UnmanagedType.BStr)> String
    End Interface

    <ComImport, Guid("3050F5B7-98B5-11CF-BB82-00AA00BDCE0B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
    Public Interface HTMLHeaderElement
        <DispId(-2147417108)>
        ReadOnly Property tagName() As <MarshalAs(UnmanagedType.BStr)> String
    End Interface

    ''' <summary>
    ''' There is no COM here: the HTML document the program creates with New is this small managed
    ''' one. write() takes the markup; links are its anchors (setting an anchor's innerText puts that
    ''' text, encoded, between its tags); body.innerText is the text with tags dropped, block ends
    ''' as line breaks and entities decoded.
    ''' </summary>
    Public Class HTMLDocument
        Implements IHTMLDocument2

        Private m_strHTML As String = ""
        Private Shared ReadOnly AnchorPattern As New Regex("<a\b[^>]*>(.*?)</a\s*>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        Public Sub write(ParamArray psarray() As Object) Implements IHTMLDocument2.write
            For Each o In psarray
                m_strHTML &= Convert.ToString(o)
            Next
        End Sub

        Public ReadOnly Property body As IHTMLElement Implements IHTMLDocument2.body
            Get
                Return New BodyElement(Me)
            End Get
        End Property

        Public ReadOnly Property selection As IHTMLSelectionObject Implements IHTMLDocument2.selection
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property links As IEnumerable
            Get
                Dim l As New List(Of HTMLAnchorElement)
                For i As Integer = 0 To AnchorPattern.Matches(m_strHTML).Count - 1
                    l.Add(New AnchorElement(Me, i))
                Next
                Return l
            End Get
        End Property

        Private Shared Function ToText(ByVal html As String) As String
            Dim s = Regex.Replace(html, "<(br|/p|/div|/h\d|/li|/tr)\b[^>]*>", vbCrLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<(script|style)\b.*?</\1\s*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            s = Regex.Replace(s, "<[^>]*>", "")
            Return Net.WebUtility.HtmlDecode(s)
        End Function

        Private Class BodyElement
            Implements IHTMLElement
            Private ReadOnly m_Doc As HTMLDocument
            Public Sub New(ByVal Doc As HTMLDocument)
                m_Doc = Doc
            End Sub
            Public Property innerText As String Implements IHTMLElement.innerText
                Get
                    Dim m = Regex.Match(m_Doc.m_strHTML, "<body\b[^>]*>(.*?)(</body\s*>|$)", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                    Return ToText(If(m.Success, m.Groups(1).Value, m_Doc.m_strHTML))
                End Get
                Set(ByVal value As String)
                    m_Doc.m_strHTML = Net.WebUtility.HtmlEncode(value)
                End Set
            End Property
            Public Property outerHTML As String Implements IHTMLElement.outerHTML
                Get
                    Return m_Doc.m_strHTML
                End Get
                Set(ByVal value As String)
                    m_Doc.m_strHTML = value
                End Set
            End Property
            Public ReadOnly Property all As Object Implements IHTMLElement.all
                Get
                    Return Nothing
                End Get
            End Property
        End Class

        Private Class AnchorElement
            Implements HTMLAnchorElement
            Private ReadOnly m_Doc As HTMLDocument
            Private ReadOnly m_intIndex As Integer
            Public Sub New(ByVal Doc As HTMLDocument, ByVal Index As Integer)
                m_Doc = Doc
                m_intIndex = Index
            End Sub
            Private ReadOnly Property Match As Match
                Get
                    Return AnchorPattern.Matches(m_Doc.m_strHTML)(m_intIndex)
                End Get
            End Property
            Public Property innerText As String Implements HTMLAnchorElement.innerText
                Get
                    Return ToText(Match.Groups(1).Value)
                End Get
                Set(ByVal value As String)
                    Dim m = Match
                    Dim g = m.Groups(1)
                    m_Doc.m_strHTML = m_Doc.m_strHTML.Substring(0, g.Index) & Net.WebUtility.HtmlEncode(value) & m_Doc.m_strHTML.Substring(g.Index + g.Length)
                End Set
            End Property
            Public Property outerHTML As String Implements HTMLAnchorElement.outerHTML
                Get
                    Return Match.Value
                End Get
                Set(ByVal value As String)
                    Dim m = Match
                    m_Doc.m_strHTML = m_Doc.m_strHTML.Substring(0, m.Index) & value & m_Doc.m_strHTML.Substring(m.Index + m.Length)
                End Set
            End Property
        End Class

    End Class

End Namespace
