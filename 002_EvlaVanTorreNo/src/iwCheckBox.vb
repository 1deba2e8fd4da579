''' <summary>
''' A check box that shows and stores a True/False install variable named by InstallVar.
''' InitialiseInstallControl reads the variable into the box and substitutes variables into its
''' caption, and UpdateVars writes the box state back.
''' </summary>
Public Class iwCheckBox
    Inherits Janus.Windows.EditControls.UICheckBox
    Implements IiwControl

    Protected m_InstallVar As String = ""
    Protected m_FriendlyName As String = ""

    <System.ComponentModel.Category("Install Properties")> _
    Public Property InstallVar() As String
        Get
            Return m_InstallVar
        End Get
        Set(ByVal value As String)
            m_InstallVar = value
        End Set
    End Property

    <System.ComponentModel.Category("Install Properties")> _
    Public Property FriendlyName() As String
        Get
            Return m_FriendlyName
        End Get
        Set(ByVal value As String)
            m_FriendlyName = value
        End Set
    End Property

    Public Overridable Sub InitialiseInstallControl(ByVal Install As Install) Implements IiwControl.InitialiseInstallControl
        ' The box keeps its current state when the variable is absent. Any value other than
        ' "true", in any case, unchecks it.
        If Install.Vars.ContainsKey(m_InstallVar) Then
            If Install.Vars.Item(m_InstallVar).ToLower = "true" Then
                MyBase.Checked = True
            Else
                MyBase.Checked = False
            End If
        End If
        ' Placeholders in the caption are replaced, so a caption containing $ProductName shows the
        ' product's name.
        Me.Text = Install.Vars.ReplaceVars(Me.Text)

    End Sub

    Public Overridable Function ValidateInstallControl() As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        ' This control never reports broken rules.
        Return New EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList
    End Function

    Public Overridable Sub UpdateVars(ByVal Install As Install) Implements IiwControl.UpdateVars
        ' An empty InstallVar leaves the variables untouched. Otherwise the box writes "True" or
        ' "False", which InitialiseInstallControl reads back regardless of case.
        If Not m_InstallVar = "" Then
            If Not Me.Checked Then
                Install.Vars.SetVar(m_InstallVar, "False")
            Else
                Install.Vars.SetVar(m_InstallVar, "True")
            End If
        End If
    End Sub

End Class
