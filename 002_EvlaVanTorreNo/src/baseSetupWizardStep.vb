' Base page for setup wizard steps that moves values between the shared Install object and every
' IiwControl on the page, at any nesting depth. On first arrival the controls are loaded from
' Install. On forward navigation the enabled controls are validated, and only if no errors remain
' are their values written back. When CheckRequirements is set, the install requirements for
' DeploymentComponent are then checked. The page also shows a link to the installation
' instructions file when that file exists.
Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.TorreNoInterfaces
Imports EvlaVan.TorbeRel.VallaDor

Public Class baseSetupWizardStep
    Inherits FENSALIXBaseWizardStep

#Region "Declarations"

    Protected m_IsInitialised As Boolean = False
    Protected m_DeploymentComponent As String
    ''' <summary>
    ''' Defaults to Both; this class stores the value but does not read it.
    ''' </summary>
    Protected m_ActiveForInstallMode As enmInstallMode = enmInstallMode.Both
    Protected m_CheckRequirements As Boolean = False

#End Region

#Region "Construction"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

#Region "Properties"

    Public Property IsInitialised() As Boolean
        Set(ByVal value As Boolean)
            m_IsInitialised = value
        End Set
        Get
            Return m_IsInitialised
        End Get
    End Property


    Public Shadows ReadOnly Property MyWizard() As baseSetupWizard
        Get
            ' Returns the base wizard typed as baseSetupWizard, which the Install property relies
            ' on.
            Return MyBase.MyWizard
        End Get
    End Property

    Public ReadOnly Property Install() As Install
        Get
            Return MyWizard.Install
        End Get
    End Property

    <System.ComponentModel.Category("Install Properties")> _
        Public Property DeploymentComponent() As String
        Set(ByVal value As String)
            m_DeploymentComponent = value
        End Set
        Get
            Return m_DeploymentComponent
        End Get
    End Property

    <System.ComponentModel.Category("Install Properties")> _
        Public Property ActiveForInstallMode() As enmInstallMode
        Set(ByVal value As enmInstallMode)
            m_ActiveForInstallMode = value
        End Set
        Get
            Return m_ActiveForInstallMode
        End Get
    End Property

    <System.ComponentModel.Category("Install Properties")> _
        Public Property CheckRequirements() As Boolean
        Set(ByVal value As Boolean)
            m_CheckRequirements = value
        End Set
        Get
            Return m_CheckRequirements
        End Get
    End Property

#End Region

#Region "Wizard Methods"

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As EvlaVan.TorbeRel.BrivaBex.WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)
        ' The flag is set after the first arrival, so coming back to the step keeps what the user
        ' typed instead of reloading it from Install.
        If Not m_IsInitialised Then InitialiseControls(Me.Controls)
        m_IsInitialised = True
    End Sub

    ''' <summary>
	''' Initialise the Install values into the controls
	''' </summary>
	''' <param name="ctls"></param>
	''' <remarks></remarks>
	Public Overridable Sub InitialiseControls(ByVal ctls As Control.ControlCollection)
        ' Recursion comes before the control itself, so IiwControls nested inside panels and group
        ' boxes are reached. Unlike validation and update, disabled controls are loaded too.
        For Each ctl As Control In ctls
            InitialiseControls(ctl.Controls)
            If TypeOf ctl Is IiwControl Then
                DirectCast(ctl, IiwControl).InitialiseInstallControl(Me.Install)
            End If
        Next
    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As EvlaVan.TorbeRel.BrivaBex.WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)
        ' Moving back skips validation, so the user can leave a step with invalid input.
        If e.Direction = EvlaVan.TorbeRel.BrivaBex.NavigationDirection.Forward Then
            ' Only validate forward
            ValidateControls(Me.Controls, e.BrokenRules)
            If e.BrokenRules.IsAllValidAllowWarnings Then
                UpdateVars(Me.Controls)
            End If

            ' The requirement check runs only once the controls pass with at most warnings, and
            ' its results are appended to e.BrokenRules alongside the control rules.
            If e.BrokenRules.IsAllValidAllowWarnings And m_CheckRequirements Then
                e.BrokenRules.AppendRules(Me.Install.CheckRequirements(m_DeploymentComponent))
            End If

        End If
    End Sub

    ''' <summary>
	''' Validate the controls and instal variables
	''' </summary>
	''' <param name="ctls"></param>
	''' <remarks></remarks>
	Public Overridable Sub ValidateControls(ByVal ctls As Control.ControlCollection, ByVal rules As FENSALIXBrokenRulesList)
        For Each ctl As Control In ctls
            ValidateControls(ctl.Controls, rules)
            ' Disabled controls are skipped here and in UpdateVars, so their values are neither
            ' checked nor saved.
            If ctl.Enabled AndAlso TypeOf ctl Is IiwControl Then
                Dim iiwCtl As IiwControl = DirectCast(ctl, IiwControl)
                rules.AppendRules(iiwCtl.ValidateInstallControl)
            End If
        Next
    End Sub

    ''' <summary>
	''' Update the Install variables with the property values of the IiwControls
	''' </summary>
	''' <param name="ctls"></param>
	''' <remarks></remarks>
	Public Overridable Sub UpdateVars(ByVal ctls As Control.ControlCollection)
        For Each ctl As Control In ctls
            UpdateVars(ctl.Controls)
            If ctl.Enabled AndAlso TypeOf ctl Is IiwControl Then
                DirectCast(ctl, IiwControl).UpdateVars(Me.Install)
            End If
        Next
    End Sub

#End Region

#Region "Other Methods"

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Visibility is set before the base OnLoad, so it is already right when Load handlers run.
        ShowHideReadMe()
        MyBase.OnLoad(e)
    End Sub

    Protected Overridable Sub ShowHideReadMe()
        ShowHideReadMe(IO.File.Exists(DeploymentLibrary.InstallationInstructionFilePath))
    End Sub

    Protected Sub ShowHideReadMe(ByVal ShowReadMe As Boolean)
        ' The file check is repeated here, so passing True still hides the link when the file is
        ' missing.
        lblLinkInstallInstructions.Visible = (ShowReadMe AndAlso IO.File.Exists(DeploymentLibrary.InstallationInstructionFilePath))
    End Sub

    Private Sub lblLinkInstallInstructions_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLinkInstallInstructions.LinkClicked
        LaunchInstallationInstructions()
    End Sub

    Protected Overridable Sub LaunchInstallationInstructions()
        ' A missing file does nothing. A failure to open it is swallowed and shown instead as a
        ' message anchored to the link.
        If IO.File.Exists(DeploymentLibrary.InstallationInstructionFilePath) Then
            Dim Succeeded As Boolean = False
            Try
                FENSALIXShellLibrary.OpenFile(DeploymentLibrary.InstallationInstructionFilePath, False)
                Succeeded = True
            Catch ex As Exception
                Succeeded = False
            Finally
                If Not Succeeded Then
                    FENSALIXMessagePresentation.ShowMessage("Could not locate the Installation Instructions pdf. Please contact vendor.",
                                                       "Installation Instructions",
                                                       Me.FindForm,
                                                       lblLinkInstallInstructions)
                End If
            End Try
        End If

    End Sub

#End Region

End Class
