' A radio button bound to an install variable that holds "True" or "False". Initialisation sets
' the checked state from that variable and substitutes variables into the caption. UpdateVars
' writes the state back in the same form.
Imports EvlaVan.TorbeRel.VallaDor

Public Class iwRadioButton
    Inherits Janus.Windows.EditControls.UIRadioButton
    Implements IiwControl


#Region " Properties "

    Protected m_InstallVar As String = ""
    Protected m_FriendlyName As String = ""

    <ComponentModel.Category("Install Properties")>
    Public Property InstallVar() As String
        Get
            Return m_InstallVar
        End Get
        Set(value As String)
            m_InstallVar = value
        End Set
    End Property

    <ComponentModel.Category("Install Properties")>
    Public Property FriendlyName() As String
        Get
            Return m_FriendlyName
        End Get
        Set(value As String)
            m_FriendlyName = value
        End Set
    End Property

#End Region


    Public Overridable Sub InitialiseInstallControl(Install As Install) Implements IiwControl.InitialiseInstallControl

        If Install.Vars.ContainsKey(m_InstallVar) = True Then

            ' The comparison ignores case, so "TRUE" or "True" checks the button. Any other stored
            ' value unchecks it. A missing key leaves the current state unchanged.
            If Install.Vars(m_InstallVar).ToLower = "true" Then
                Me.Checked = True
            Else
                Me.Checked = False
            End If

        End If

        ' Caption substitution runs even when the control has no bound variable.
        Me.Text = Install.Vars.ReplaceVars(Me.Text)

    End Sub

    ''' <summary>
    ''' Either checked state is acceptable, so no rules are ever added.
    ''' </summary>
    Public Overridable Function ValidateInstallControl() As FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        Dim brokenRules As New FENSALIXBrokenRulesList

        Return brokenRules
    End Function

    Public Overridable Sub UpdateVars(Install As Install) Implements IiwControl.UpdateVars
        If m_InstallVar <> "" Then
            If Me.Checked = True Then
                ' The capitalised "True" and "False" written here read back correctly through the
                ' ToLower comparison in InitialiseInstallControl.
                Install.Vars.SetVar(m_InstallVar, "True")
            Else
                Install.Vars.SetVar(m_InstallVar, "False")
            End If
        End If
    End Sub

End Class
