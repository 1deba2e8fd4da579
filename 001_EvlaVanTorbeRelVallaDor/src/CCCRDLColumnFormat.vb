''' <summary>
''' Collects the conditional formatting expressions for one report column, with a separate list for
''' each of back colour, font colour, bold, italic and underline. Callers add expressions straight
''' into the list a property returns. HasAnyExpressions then tells them whether the column needs
''' formatting. CCCRDLColumnFormatList uses that check to drop columns with none.
''' </summary>
Public Class CCCRDLColumnFormat

#Region "Member Fields"
    Private m_strColumnName As String
    Private m_TextBackColourExpressions As New List(Of CCCRDLFormatExpression)
    Private m_TextFontColourExpressions As New List(Of CCCRDLFormatExpression)
    Private m_TextIsBoldExpressions As New List(Of CCCRDLFormatExpression)
    Private m_TextIsItalicExpressions As New List(Of CCCRDLFormatExpression)
    Private m_TextIsUnderlineExpressions As New List(Of CCCRDLFormatExpression)
#End Region

    ''' <summary>
    ''' The key name comes from the column row's Caption. All five lists start empty.
    ''' </summary>
    Public Sub New(col As FENSALIX_Report_ColumnRow)
        ColumnName = col.Caption
    End Sub
    Public Property ColumnName As String
        Get
            Return m_strColumnName
        End Get
        Set(value As String)
            m_strColumnName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True as soon as any one of the five lists has at least one entry, so a newly built
    ''' instance gives False.
    ''' </summary>
    Public Function HasAnyExpressions() As Boolean
        Return (m_TextBackColourExpressions.Count > 0 OrElse _
                m_TextFontColourExpressions.Count > 0 OrElse _
                m_TextIsBoldExpressions.Count > 0 OrElse _
                m_TextIsItalicExpressions.Count > 0 OrElse _
                m_TextIsUnderlineExpressions.Count > 0)
    End Function
    
    ''' <summary>
    ''' Hands back the stored list itself rather than a copy, so Add calls on the result change this
    ''' object.
    ''' </summary>
    Public ReadOnly Property TextBackColourExpressions() As List(Of CCCRDLFormatExpression)
        Get
            Return m_TextBackColourExpressions
        End Get
    End Property

    Public ReadOnly Property TextFontColourExpressions() As List(Of CCCRDLFormatExpression)
        Get
            Return m_TextFontColourExpressions
        End Get
    End Property

    Public ReadOnly Property TextIsBoldExpressions() As List(Of CCCRDLFormatExpression)
        Get
            Return m_TextIsBoldExpressions
        End Get
    End Property

    Public ReadOnly Property TextIsItalicExpressions() As List(Of CCCRDLFormatExpression)
        Get
            Return m_TextIsItalicExpressions
        End Get
    End Property

    Public ReadOnly Property TextIsUnderlineExpressions() As List(Of CCCRDLFormatExpression)
        Get
            Return m_TextIsUnderlineExpressions
        End Get
    End Property


End Class
