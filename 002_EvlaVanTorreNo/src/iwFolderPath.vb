' A text box and browse button for choosing a folder, bound to an install variable. Initialisation
' fills the box from the stored variable or from DefaultPath with variables substituted. For
' 64-bit or 32-bit Windows, a path can be swapped between the Program Files and Program Files
' (x86) locations. Validation runs in stages: visibility, required, Program Files placement, then
' existence. The existence stage may create the folder, either silently or after asking the user.
' Hidden instances skip validation and never write their variable.
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor


Public Class iwFolderPath
    Implements IiwControl

#Region " Properties "

    Public Event PathChanged(sender As Object, e As EventArgs)

    Protected m_DefaultPath As String = ""
    Protected m_InstallVar As String = ""
    Protected m_FriendlyName As String = ""
    Protected m_IsRequired As Boolean = False
    Protected m_CheckPathExists As Boolean = False
    Protected m_CreatePathIfNotExists As Boolean = False
    ''' <summary>
    ''' Turns on the Program Files (x86) placement rule in ValidateProgramFilesPath.
    ''' </summary>
    Protected m_blnResolveProgramFilesPath As Boolean = False
    ''' <summary>
    ''' Turns on the rewriting done by MakePathX86, which applies only to DefaultPath.
    ''' </summary>
    Protected m_ConvertPathForX86 As Boolean = False

    Private Sub btnPath_Click(sender As System.Object, e As System.EventArgs) Handles btnPath.Click
        Me.OnPathClicked(sender)
    End Sub

    Protected Overridable Sub OnPathClicked(sender As Object)
        ' The dialog opens at the path already typed. The text is replaced only on OK, so
        ' cancelling keeps the old value.
        Dim FBD As New FolderBrowserDialog
        FBD.SelectedPath = txtPath.Text

        If FBD.ShowDialog = DialogResult.OK Then
            txtPath.Text = FBD.SelectedPath
        End If

        FBD.Dispose()
    End Sub

    ''' <summary>
    ''' Hidden from the property grid because it is live text, not a design-time setting.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Public ReadOnly Property Path As String
        Get
            Return txtPath.Text
        End Get
    End Property

    <ComponentModel.Category("Install Properties")>
    Public Property DefaultPath() As String
        Get
            Return m_DefaultPath
        End Get
        Set(value As String)
            m_DefaultPath = value
        End Set
    End Property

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

    <ComponentModel.Category("Install Properties")>
    Public Property CheckPathExists() As Boolean
        Get
            Return m_CheckPathExists
        End Get
        Set(value As Boolean)
            m_CheckPathExists = value
        End Set
    End Property

    <ComponentModel.Category("Install Properties")>
    Public Property CreatePathIfNotExists() As Boolean
        Get
            Return m_CreatePathIfNotExists
        End Get
        Set(value As Boolean)
            m_CreatePathIfNotExists = value
        End Set
    End Property

    <ComponentModel.Category("Install Properties")>
    Public Property ResolveProgramFilesPath() As Boolean
        Get
            Return m_blnResolveProgramFilesPath
        End Get
        Set(value As Boolean)
            m_blnResolveProgramFilesPath = value
        End Set
    End Property

    <ComponentModel.Category("Install Properties")>
    Public Property ConvertPathForX86() As Boolean
        Get
            Return m_ConvertPathForX86
        End Get
        Set(value As Boolean)
            m_ConvertPathForX86 = value
        End Set
    End Property


#End Region

#Region " Subs & Functions "

    ''' <summary>
    ''' A stored value only has its Program Files variable resolved. MakePathX86 is not applied to
    ''' it, so a path the user saved earlier is kept. Only DefaultPath gets full variable
    ''' substitution plus the x86 conversion.
    ''' </summary>
    Public Overridable Sub InitialiseInstallControl(Install As Install) Implements IiwControl.InitialiseInstallControl
        If Install.Vars.ContainsKey(m_InstallVar) = True Then
            Dim strPath As String = Install.Vars(m_InstallVar)

            strPath = Install.Vars.ReplaceProgramFilesVar(strPath)

            txtPath.Text = strPath
        Else
            Dim strPath As String = Install.Vars.ReplaceVars(m_DefaultPath)

            strPath = MakePathX86(strPath)

            txtPath.Text = strPath
        End If
    End Sub

    ''' <summary>
    ''' On a 64-bit OS, Program Files is rewritten to Program Files (x86) unless the x86 form is
    ''' already present. On a 32-bit OS, the x86 form is rewritten back to Program Files. Nothing
    ''' changes when ConvertPathForX86 is off.
    ''' </summary>
    Protected Overridable Function MakePathX86(strPath As String) As String

        If ConvertPathForX86 = True Then
            If DeploymentLibrary.Is64bitOS = True Then
                If strPath.Contains(DeploymentLibrary.ProgramFilesPath) = True AndAlso strPath.Contains(DeploymentLibrary.ProgramFilesx86Path) = False Then
                    strPath = strPath.Replace(DeploymentLibrary.ProgramFilesPath, DeploymentLibrary.ProgramFilesx86Path)
                End If
            Else
                If strPath.Contains(DeploymentLibrary.ProgramFilesx86Path) = True Then
                    strPath = strPath.Replace(DeploymentLibrary.ProgramFilesx86Path, DeploymentLibrary.ProgramFilesPath)
                End If
            End If
        End If

        Return strPath
    End Function

    ''' <summary>
    ''' Adds a rule only on a 64-bit OS, for a path that uses Program Files but not Program Files
    ''' (x86). On a 32-bit OS this check never adds anything.
    ''' </summary>
    Protected Overridable Sub ValidateProgramFilesPath(rules As FENSALIXBrokenRulesList)
        If ResolveProgramFilesPath = True Then
            If DeploymentLibrary.Is64bitOS = True Then
                If Path.Contains(DeploymentLibrary.ProgramFilesPath) = True AndAlso Path.Contains(DeploymentLibrary.ProgramFilesx86Path) = False Then
                    rules.Add(String.Format("If using the Program Files directory, '{0}' must be located in 'Program Files (x86)' on a 64-bit operating system for 32-bit applications.", m_FriendlyName))
                End If
            End If
        End If
    End Sub

    Public Overridable Function ValidateInstallControl() As FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        Dim brokenRules As New FENSALIXBrokenRulesList

        ' A hidden path control is not validated. This matches UpdateVars, which also ignores it.
        If Me.Visible = False Then
            Return brokenRules
        End If

        ' A blank required path stops validation at once with a single rule. No existence or
        ' creation step runs on an empty path.
        If m_IsRequired = True And FENSALIXBlankLibrary.IsBlank(Path) Then
            brokenRules.Add(String.Format("'{0}' cannot be blank", m_FriendlyName))
            Return brokenRules
        End If

        ValidateProgramFilesPath(brokenRules)

        ' A misplaced Program Files path stops here, before any folder could be created in the
        ' wrong location.
        If brokenRules.IsAllValid = False Then
            Return brokenRules
        End If

        If m_CheckPathExists = True Then
            Try
                ' Validation can have a side effect: a missing folder may be created here rather
                ' than only reported.
                If Directory.Exists(Path) = False Then
                    If CreatePathIfNotExists = True Then
                        Try
                            ' A successful create counts as valid, so the "could not be found"
                            ' rule below is skipped.
                            Directory.CreateDirectory(Path)
                            Return brokenRules
                        Catch ex As Exception
                            brokenRules.Add(String.Format("Could not create the '{0}'. {1}", m_FriendlyName, ex.Message))
                            Return brokenRules
                        End Try
                    Else
                        ' Without CreatePathIfNotExists, the user is asked before creating the
                        ' folder. Declining falls through to the not-found rule.
                        If EvlaVan.TorbeRel.BrivaBex.FENSALIXMessagePresentation.ShowAskQuestion("The directory '" & Path & "' does not exist. Create it now?", "Create Directory", Nothing, Nothing) = True Then
                            Try
                                Directory.CreateDirectory(Path)
                                Return brokenRules
                            Catch ex As Exception
                                brokenRules.Add(String.Format("Could not create the '{0}'. {1}", m_FriendlyName, ex.Message))
                                Return brokenRules
                            End Try
                        End If
                    End If
                    brokenRules.Add(String.Format("The '{0}' - '{1}' could not be found.", m_FriendlyName, Path))
                End If
            Catch ex As NotSupportedException
                brokenRules.Add(ex.Message)
            Catch ex As Exception
                Throw
            End Try
        End If


        Return brokenRules
    End Function

    Public Overridable Sub UpdateVars(Install As Install) Implements IiwControl.UpdateVars

        ' Both conditions must hold: an unbound or hidden control leaves the variable untouched.
        If m_InstallVar <> "" AndAlso Me.Visible Then
            Install.Vars.SetVar(m_InstallVar, Path)
        End If

    End Sub

    ''' <summary>
    ''' Fires on every text change, including typing, dialog selection and initialisation.
    ''' </summary>
    Protected Sub txtPath_TextChanged(sender As Object, e As EventArgs) Handles txtPath.TextChanged
        RaiseEvent PathChanged(sender, e)
    End Sub

#End Region


End Class
