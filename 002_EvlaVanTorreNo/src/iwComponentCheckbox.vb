' A container built around a checkbox that switches one install component on or off. It also
' enables or disables every other child control to match the checkbox. The checkbox caption is
' "Install" or "Upgrade" plus the friendly name, depending on whether the install is new.
' UpdateVars records the checked state against the component name. CheckChanged lets the hosting
' form react after the children have been toggled.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' ParentControlDesigner lets child controls be dropped onto this control in the forms designer.
''' These are the controls that CheckedChanged enables and disables.
''' </summary>
<System.ComponentModel.Designer("System.Windows.Forms.Design.ParentControlDesigner, System.Design", GetType(System.ComponentModel.Design.IDesigner))>
Public Class iwComponentCheckbox
    Implements IiwControl

#Region " Contruction "

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

    Public Event CheckChanged(sender As Object, e As System.EventArgs)

#Region " Properties "

    Protected m_Component As String = ""
    Protected m_ComponentFriendlyName As String = ""

    <ComponentModel.Category("Install Properties")>
    Public Property Component() As String
        Get
            Return m_Component
        End Get
        Set(value As String)
            m_Component = value

            ' The caption shows the raw component name only until InitialiseInstallControl
            ' replaces it with the friendly wording.
            chkComponent.Text = value
        End Set
    End Property

    <ComponentModel.Category("Install Properties")>
    Public Property ComponentFriendlyName() As String
        Get
            Return m_ComponentFriendlyName
        End Get
        Set(value As String)
            m_ComponentFriendlyName = value
        End Set
    End Property

    Public Property [Checked]() As Boolean
        Get
            Return chkComponent.Checked
        End Get
        Set(value As Boolean)
            chkComponent.Checked = value
        End Set
    End Property

#End Region

#Region " Subs & Functions "

    Public Overridable Sub InitialiseInstallControl(Install As Install) Implements IiwControl.InitialiseInstallControl

        If Install.IsNewInstall = True Then
            ' Example: with ComponentFriendlyName "Database", a new install shows "Install
            ' Database" and an existing one shows "Upgrade Database".
            chkComponent.Text = "Install " & m_ComponentFriendlyName
        Else
            chkComponent.Text = "Upgrade " & m_ComponentFriendlyName
        End If

    End Sub

    ''' <summary>
    ''' A checkbox is valid in either state, so the list is always empty.
    ''' </summary>
    Public Overridable Function ValidateInstallControl() As FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        Dim brokenRules As New FENSALIXBrokenRulesList

        Return brokenRules
    End Function

    Public Overridable Sub UpdateVars(Install As Install) Implements IiwControl.UpdateVars

        If m_Component <> "" Then
            ' Both states are sent, so unticking explicitly marks the component inactive rather
            ' than just leaving it unset.
            Install.SetComponentActive(m_Component, chkComponent.Checked)
        End If

    End Sub

    Protected Overridable Sub chkComponent_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkComponent.CheckedChanged
        ' Every child except the checkbox itself follows the checked state. Without this exclusion
        ' the checkbox would disable itself and could never be re-ticked.
        For Each ctlControl As Control In Me.Controls
            If ctlControl IsNot chkComponent Then
                ctlControl.Enabled = chkComponent.Checked
            End If
        Next
        ' The event is raised after the children are updated, so handlers see the final enabled
        ' state.
        RaiseEvent CheckChanged(sender, e)
    End Sub

    Public Overridable Sub SetText(Text As String)
        chkComponent.Text = Text
    End Sub

#End Region

End Class
