' Pairs a trimmed description with an icon in a holder that cannot be changed. Both values are
' checked once in the constructor and are exposed only through read-only properties.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCFileIcon

    '--------------------------------------------------------------------------------------------------------------
    ' CCCFileIcon.vb
    ' 
    ' Represents a single icon.
    '--------------------------------------------------------------------------------------------------------------


    'a text description of the icon
    Private m_strDescription As String

    'the icon itself
    Private m_Icon As System.Drawing.Icon

    '--------------------------------------------------------------------------------------------------------------
    ' New
    '
    ' Instantiate a new CCCFileIcon
    '--------------------------------------------------------------------------------------------------------------
    Public Sub New(ByVal strDescription As String, ByVal vIcon As System.Drawing.Icon)
        MyBase.New()

        ' Trimming comes before the blank check, so a description of only spaces counts as blank.
        ' Stored descriptions never carry outer spaces, so "  Text Files " is kept as "Text
        ' Files".
        strDescription = Trim(strDescription)

        CCCCheck.CheckNotBlank(strDescription, "strDescription")
        ' The icon must be an actual object. Nothing is checked here rather than left for callers
        ' to meet later.
        CCCCheck.CheckNotNothing(vIcon, "vIcon")

        ' These fields are set only here and have no setters, so an instance keeps the same
        ' description and icon for its whole life.
        m_strDescription = strDescription
        m_Icon = vIcon

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Description
    '
    ' Return the text description
    '--------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property Description() As String
        Get
            Return m_strDescription
        End Get
    End Property

    '--------------------------------------------------------------------------------------------------------------
    ' Icon
    '
    ' Return the icon
    '--------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property Icon() As System.Drawing.Icon
        Get
            Return m_Icon
        End Get
    End Property

End Class
