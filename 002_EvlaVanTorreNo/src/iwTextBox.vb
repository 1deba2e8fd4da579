' Text box bound to one Install.Vars entry named by InstallVar. InitialiseInstallControl copies
' the stored value in, ValidateInstallControl flags blank text only when IsRequired is set, and
' UpdateVars writes the text back. Every member is Overridable and the variable name is Protected,
' so derived controls can replace or extend each step.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXBlankLibrary
Imports System.ComponentModel

Public Class iwTextBox
    Implements IiwControl

#Region " Member Variables "

    Protected m_InstallVar As String = ""
    Private m_FriendlyName As String = ""
    Private m_IsRequired As Boolean = False

#End Region

#Region " Public Properties "

    <Category("Install Properties")> _
    Public Property InstallVar() As String
        Get
            Return m_InstallVar
        End Get
        Set(ByVal Value As String)
            m_InstallVar = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property FriendlyName() As String
        Get
            Return m_FriendlyName
        End Get
        Set(ByVal Value As String)
            m_FriendlyName = Value
        End Set
    End Property

    <Category("Install Properties")> _
    Public Property IsRequired() As Boolean
        Get
            Return m_IsRequired
        End Get
        Set(ByVal Value As Boolean)
            m_IsRequired = Value
        End Set
    End Property

#End Region

    Public Overridable Sub InitialiseInstallControl(ByVal Install As Install) Implements IiwControl.InitialiseInstallControl
        ' An unknown key leaves the current text unchanged instead of clearing it.
        If Install.Vars.ContainsKey(m_InstallVar) Then
            Me.Text = Install.Vars(m_InstallVar)
        End If
    End Sub

    Public Overridable Function ValidateInstallControl() As FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        Dim brokenRules As New FENSALIXBrokenRulesList
        If m_IsRequired Then
            ' The message quotes the label that NoBlank produces from FriendlyName, with "Value"
            ' as its second argument.
            If IsBlank(Me.Text) Then
                brokenRules.Add("'" & NoBlank(m_FriendlyName, "Value") & "' cannot be blank")
            End If
        End If
        Return brokenRules
    End Function

    Public Overridable Sub UpdateVars(ByVal Install As Install) Implements IiwControl.UpdateVars
        ' A blank InstallVar means the control is not bound to any variable, so nothing is
        ' written.
        If Not m_InstallVar = "" Then
            Install.Vars.SetVar(m_InstallVar, Me.Text)
        End If
    End Sub

End Class
