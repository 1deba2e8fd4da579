' Holds one validation failure as a description and an enforcement level. The constructor passes
' the description to FENSALIXCheck.CheckNotBlank before storing it.
Option Strict On
Option Explicit On


Public Class FENSALIXBrokenRule
    Private m_Description As String

    Private m_EnforcementLevel As EnforcementLevel

    Public Sub New(RuleDescription As String, RuleEnforcementLevel As EnforcementLevel)
        FENSALIXCheck.CheckNotBlank(RuleDescription, NameOf(RuleDescription))
        m_Description = RuleDescription
        m_EnforcementLevel = RuleEnforcementLevel
    End Sub

    Public Property Description As String
        Get
            Return m_Description
        End Get
        Set(value As String)
            ' Unlike the constructor, the setter does not call CheckNotBlank on the new value.
            m_Description = value
        End Set
    End Property

    Public Property RuleEnforcementLevel As EnforcementLevel
        Get
            Return m_EnforcementLevel
        End Get
        Set(value As EnforcementLevel)
            m_EnforcementLevel = value
        End Set
    End Property

End Class
