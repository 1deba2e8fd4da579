' A user control that lets an installer pick a web folder, check it, and publish it, along with
' two subfolder paths built from it, as install variables. The text box is the only state these
' steps share, and it is read through WebPath. InitialiseInstallControl fills the box from an
' existing install variable or from a default. The browse button and typing change the box, and
' each change raises PathChanged. ValidateInstallControl checks the path for blankness, Program
' Files placement and existence, and can create the folder. UpdateVars writes the path and the
' derived subfolder paths back into the install variables.
Imports System.ComponentModel
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex

Public Class iwWebFolderPath
    Implements IiwControl

    Public Event PathChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Private Sub btnPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPath.Click
        ' Calls an overridable method so a subclass can replace the browse behaviour without
        ' handling the button event again.
        OnPathClicked(sender)
    End Sub

    Protected Overridable Sub OnPathClicked(ByVal sender As Object)
        Dim objFolderBrowseDialog As New FolderBrowserDialog

        ' The dialog opens at whatever path is currently typed in the box.
        objFolderBrowseDialog.SelectedPath = txtPath.Text

        ' Only OK overwrites the box, so Cancel keeps the typed path. Setting Text fires
        ' TextChanged, which raises PathChanged.
        If objFolderBrowseDialog.ShowDialog() = DialogResult.OK Then
            txtPath.Text = objFolderBrowseDialog.SelectedPath
        End If

        objFolderBrowseDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Hidden from the designer's property grid because it reflects the live text box rather than a
    ''' design-time setting.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property WebPath() As String
        Get
            Return txtPath.Text
        End Get
    End Property

    ''' <summary>
    ''' Used only when the path install variable is absent, and it goes through ReplaceVars first,
    ''' so it can hold variable tokens like the subfolder defaults below.
    ''' </summary>
    Protected m_DefaultWebPath As String = ""
    <Category("Install Properties")> _
    Public Property DefaultWebPath() As String
        Get
            Return m_DefaultWebPath
        End Get
        Set(ByVal Value As String)
            m_DefaultWebPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Run through ReplaceVars and then joined onto WebPath in UpdateVars to build the web service
    ''' path.
    ''' </summary>
    Protected m_WebServicePath As String = "$ProductNameWebService"
    <Category("Install Properties")> _
    Public Property WebServicePathSubDirectoryName() As String
        Get
            Return m_WebServicePath
        End Get
        Set(ByVal Value As String)
            m_WebServicePath = Value
        End Set
    End Property

    Protected m_WebSSRSPath As String = "$ProductNameSSRS"
    <Category("Install Properties")> _
    Public Property WebSSRSPathSubDirectoryName() As String
        Get
            Return m_WebSSRSPath
        End Get
        Set(ByVal Value As String)
            m_WebSSRSPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Read by SetWebPathFromInstallVar and written by UpdateVars. If it is blank, UpdateVars
    ''' writes nothing at all, including the derived paths.
    ''' </summary>
    Protected m_WebPathInstallVar As String = "$WebPath"
    <Category("Install Variables")> _
    Public Property WebPathInstallVar() As String
        Get
            Return m_WebPathInstallVar
        End Get
        Set(ByVal Value As String)
            m_WebPathInstallVar = Value
        End Set
    End Property

    ''' <summary>
    ''' If blank, UpdateVars skips writing the web service path.
    ''' </summary>
    Protected m_WebServicePathInstallVar As String = "$WebServicePath"
    <Category("Install Variables")> _
    Public Property WebServicePathInstallVar() As String
        Get
            Return m_WebServicePathInstallVar
        End Get
        Set(ByVal Value As String)
            m_WebServicePathInstallVar = Value
        End Set
    End Property

    Protected m_WebSSRSPathInstallVar As String = "$WebSSRSPath"
    <Category("Install Variables")> _
    Public Property WebSSRSPathInstallVar() As String
        Get
            Return m_WebSSRSPathInstallVar
        End Get
        Set(ByVal Value As String)
            m_WebSSRSPathInstallVar = Value
        End Set
    End Property

    ''' <summary>
    ''' Appears only inside validation messages.
    ''' </summary>
    Protected m_FriendlyName As String = ""
    <Category("Install Properties")> _
    Public Property FriendlyName() As String
        Get
            Return m_FriendlyName
        End Get
        Set(ByVal Value As String)
            m_FriendlyName = Value
        End Set
    End Property

    Protected m_IsRequired As Boolean = False
    <Category("Install Properties")> _
    Public Property IsRequired() As Boolean
        Get
            Return m_IsRequired
        End Get
        Set(ByVal Value As Boolean)
            m_IsRequired = Value
        End Set
    End Property

    ''' <summary>
    ''' The existence check runs only when this is set and the path is not blank.
    ''' CreatePathIfNotExists then decides between creating the folder silently and asking the user
    ''' first.
    ''' </summary>
    Protected m_CheckPathExists As Boolean = False
    <Category("Install Properties")> _
    Public Property CheckPathExists() As Boolean
        Get
            Return m_CheckPathExists
        End Get
        Set(ByVal Value As Boolean)
            m_CheckPathExists = Value
        End Set
    End Property

    Protected m_CreatePathIfNotExists As Boolean = False
    <Category("Install Properties")> _
    Public Property CreatePathIfNotExists() As Boolean
        Get
            Return m_CreatePathIfNotExists
        End Get
        Set(ByVal Value As Boolean)
            m_CreatePathIfNotExists = Value
        End Set
    End Property

    ''' <summary>
    ''' Affects only validation and never rewrites the path text.
    ''' </summary>
    Protected m_blnResolveProgramFilesPath As Boolean = False
    <Category("Install Properties")> _
    Public Property ResolveProgramFilesPath() As Boolean
        Get
            Return m_blnResolveProgramFilesPath
        End Get
        Set(ByVal Value As Boolean)
            m_blnResolveProgramFilesPath = Value
        End Set
    End Property

    ''' <summary>
    ''' Applied only to the default path. A value taken from an existing install variable is not
    ''' converted.
    ''' </summary>
    Protected m_ConvertPathForX86 As Boolean = False
    <Category("Install Properties")> _
    Public Property ConvertPathForX86() As Boolean
        Get
            Return m_ConvertPathForX86
        End Get
        Set(ByVal Value As Boolean)
            m_ConvertPathForX86 = Value
        End Set
    End Property

#Region " Install Control Methods "

    Public Overridable Sub InitialiseInstallControl(ByVal Install As Install) Implements IiwControl.InitialiseInstallControl
        SetWebPathFromInstallVar(Install)
    End Sub

    Public Sub SetWebPathFromInstallVar(ByVal Install As Install)
        ' An existing install variable takes priority over the default, and it goes only through
        ' ReplaceProgramFilesVar, not through ReplaceVars or MakePathX86.
        If Install.Vars.ContainsKey(m_WebPathInstallVar) Then
            Dim strExistingPath As String
            strExistingPath = Install.Vars(m_WebPathInstallVar)
            strExistingPath = Install.Vars.ReplaceProgramFilesVar(strExistingPath)
            txtPath.Text = strExistingPath
        Else
            Dim strDefaultWebPath As String
            strDefaultWebPath = Install.Vars.ReplaceVars(m_DefaultWebPath)
            strDefaultWebPath = MakePathX86(strDefaultWebPath)
            txtPath.Text = strDefaultWebPath
        End If
    End Sub

    ''' <summary>
    ''' On a 64-bit OS this swaps the Program Files folder for the x86 folder. The second Contains
    ''' check stops a path already under the x86 folder from being rewritten. On other systems the
    ''' x86 folder is swapped back.
    ''' </summary>
    Protected Overridable Function MakePathX86(ByVal strPath As String) As String
        If ConvertPathForX86 Then
            If Is64bitOS Then
                If strPath.Contains(ProgramFilesPath) AndAlso Not strPath.Contains(ProgramFilesx86Path) Then
                    strPath = strPath.Replace(ProgramFilesPath, ProgramFilesx86Path)
                End If
            Else
                If strPath.Contains(ProgramFilesx86Path) Then
                    strPath = strPath.Replace(ProgramFilesx86Path, ProgramFilesPath)
                End If
            End If
        End If

        Return strPath
    End Function

    Protected Overridable Sub ValidateProgramFilesPath(ByVal rules As FENSALIXBrokenRulesList)
        ' Only adds a rule and leaves the path unchanged.
        If ResolveProgramFilesPath AndAlso Is64bitOS Then
            If WebPath.Contains(ProgramFilesPath) AndAlso Not WebPath.Contains(ProgramFilesx86Path) Then
                rules.Add(String.Format("If using the Program Files directory, '{0}' must be located in 'Program Files (x86)' on a 64-bit operating system for 32-bit applications.", m_FriendlyName))
            End If
        End If
    End Sub

    Public Overridable Function ValidateInstallControl() As FENSALIXBrokenRulesList Implements IiwControl.ValidateInstallControl
        Dim brl As New FENSALIXBrokenRulesList

        ' A hidden control always passes validation.
        If Not Me.Visible Then
            Return brl
        End If

        'Check Path Not Blank
        If m_IsRequired = True And IsBlank(WebPath) = True Then
            ' Returns at once so that the later checks never run on a blank required path.
            brl.Add(String.Format("'{0}' cannot be blank", m_FriendlyName))
            Return brl
        End If

        ValidateProgramFilesPath(brl)

        ' Stops before the existence check, so no folder is created for a path that already broke
        ' a rule.
        If Not brl.IsAllValid Then
            Return brl
        End If

        'Check Path Exists
        If m_CheckPathExists AndAlso Not IsBlank(WebPath) Then
            Try
                ' Directory.Exists returns False instead of throwing for a malformed or
                ' inaccessible path, so such paths also reach the creation branch. There, a
                ' failure becomes a rule through the inner catch.
                If Directory.Exists(WebPath) = False Then
                    ' Creates the folder without asking.
                    If CreatePathIfNotExists Then
                        Try
                            Directory.CreateDirectory(WebPath)
                        Catch ex As Exception
                            brl.Add(String.Format("Could not create the '{0}'. {1}", m_FriendlyName, ex.Message))
                        End Try
                    Else
                        ' A yes answer creates the folder. A no answer records a not-found rule,
                        ' which blocks the step.
                        If FENSALIXMessagePresentation.ShowAskQuestion("The directory '" & WebPath & "' does not exist. Create it now?", "Create Directory", Nothing, Nothing) Then
                            Try
                                Directory.CreateDirectory(WebPath)
                            Catch ex As Exception
                                brl.Add(String.Format("Could not create the '{0}'. {1}", m_FriendlyName, ex.Message))
                            End Try
                        Else
                            brl.Add(String.Format("The '{0}' - '{1}' could not be found.", m_FriendlyName, WebPath))
                        End If
                    End If
                End If
            Catch ex As NotSupportedException
                ' Reported as a rule rather than an error. Any other exception is rethrown
                ' unchanged by Throw.
                brl.Add(ex.Message)
            Catch ex As Exception
                Throw
            End Try
        End If
        Return brl
    End Function

    Public Overridable Sub UpdateVars(ByVal Install As Install) Implements IiwControl.UpdateVars
        ' A hidden control or a blank variable name leaves every variable untouched, including the
        ' derived ones.
        If Me.Visible AndAlso Not IsBlank(m_WebPathInstallVar) Then
            'Add new variable
            Install.Vars.SetVar(m_WebPathInstallVar, WebPath)

            If Not IsBlank(m_WebServicePathInstallVar) Then
                ' Path.Combine joins the two parts, so a WebPath of C:\Sites plus a replaced name
                ' of ShopWebService gives C:\Sites\ShopWebService. If the replaced name is rooted,
                ' it replaces WebPath entirely.
                Dim strWebServicePath As String = IO.Path.Combine(WebPath, Install.Vars.ReplaceVars(m_WebServicePath))
                Install.Vars.SetVar(m_WebServicePathInstallVar, strWebServicePath)
            End If

            If Not IsBlank(m_WebSSRSPathInstallVar) Then
                Dim strWebSSRSPath As String = IO.Path.Combine(WebPath, Install.Vars.ReplaceVars(m_WebSSRSPath))
                Install.Vars.SetVar(m_WebSSRSPathInstallVar, strWebSSRSPath)
            End If
        End If
    End Sub

#End Region

    Protected Sub txtPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPath.TextChanged
        ' Passes along the text box's own sender and arguments, so handlers receive the text box,
        ' not this control, as the sender.
        RaiseEvent PathChanged(sender, e)
    End Sub
End Class
