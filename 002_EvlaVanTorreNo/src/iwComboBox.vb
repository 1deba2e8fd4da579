' A drop-down that mirrors one entry of the install's variable collection.
' InitialiseInstallControl selects the value stored under InstallVar. ValidateInstallControl
' reports a blank selection when the control is marked required. UpdateVars writes the selected
' value back under the same key.
Imports EvlaVan.TorbeRel.VallaDor

Public Class iwComboBox
    Inherits Janus.Windows.EditControls.UIComboBox
    Implements IiwControl

#Region " Properties "

    Protected m_InstallVar As String = ""
    Protected m_FriendlyName As String = ""
    Protected m_IsRequired As Boolean = False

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

    <ComponentModel.Category("Install Properties")>
    Public Property IsRequired() As Boolean
        Get
            Return m_IsRequired
        End Get
        Set(value As Boolean)
            m_IsRequired = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' If the key is missing, the current selection is left as it is. An empty InstallVar is looked
    ''' up like any other key.
    ''' </summary>
    Public Overridable Sub InitialiseInstallControl(Install As Install) Implements IiwControl.InitialiseInstallControl

        If Install.Vars.ContainsKey(m_InstallVar) Then
            Me.SelectedValue = Install.Vars(m_InstallVar)
        End If

    End Sub

    Public Overridable Function ValidateInstallControl() As FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        Dim brokenRules As New FENSALIXBrokenRulesList

        If m_IsRequired = True Then
            ' The Nothing test comes first so that CStr is only reached for a selected item.
            ' OrElse short-circuits the rest.
            If Me.SelectedValue Is Nothing OrElse FENSALIXBlankLibrary.IsBlank(CStr(Me.SelectedValue)) = True Then
                ' NoBlank is given "Value" as the alternative label, so the message still names
                ' something when FriendlyName is empty.
                brokenRules.Add("'" & FENSALIXBlankLibrary.NoBlank(Me.m_FriendlyName, "Value") & "' cannot be blank")
            End If
        End If

        Return brokenRules
    End Function

    Public Overridable Sub UpdateVars(Install As Install) Implements IiwControl.UpdateVars

        ' An empty InstallVar means the control is not bound to a variable, so nothing is written.
        If m_InstallVar <> "" Then
            Install.Vars.SetVar(m_InstallVar, CStr(Me.SelectedValue))
        End If

    End Sub


End Class
