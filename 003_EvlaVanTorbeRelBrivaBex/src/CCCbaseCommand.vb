Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Base of every command: holds the name, description, icon and shortcut keys given by
''' SetProperties, the table and owner given by Initialise, and runs ExecuteCore between the
''' Executing (cancellable) and Executed events. Buttons and menus follow PropertiesChanged.
''' </summary>
<System.ComponentModel.TypeConverter("System.ComponentModel.ExpandableObjectConverter")>
Public MustInherit Class CCCbaseCommand
    Implements ICCCCommand

    Public Event Executing As FENSALIXCommandCancelEventHandler Implements ICCCCommand.Executing
    Public Event Executed As FENSALIXCommandEventHandler Implements ICCCCommand.Executed
    Public Event PropertiesChanged As System.EventHandler Implements ICCCCommand.PropertiesChanged

    Private m_Table As FENSALIXDataTable
    Private m_Owner As ICCCCommandOwner
    Private m_strCommandName As String
    Private m_strCommandDescription As String
    Private m_imgIcon As System.Drawing.Image
    Private m_lstShortCutKeys As New List(Of Keys)
    Private m_blnIsExecuting As Boolean
    ''' <summary>Set while any command runs, so that no second command starts inside it; a command that hands over to another resets it.</summary>
    Protected Shared m_blnIsExecutingAnyCommand As Boolean
    Private m_blnIsInitialised As Boolean
    Private m_blnIsDisposed As Boolean

    Protected Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets the name, description, icon and shortcut keys shown for the command.
    ''' </summary>
    Protected Sub SetProperties(ByVal CommandName As String, ByVal CommandDescription As String, ByVal Icon As System.Drawing.Image, ByVal ParamArray ShortCutKeys() As Keys)
        ' The controls are told only of a change: a command whose name reads its own state sets the
        ' same properties again each time a control asks for its name.
        Dim Keys As New List(Of Keys)
        If ShortCutKeys IsNot Nothing Then Keys.AddRange(ShortCutKeys)
        Dim Changed As Boolean = m_strCommandName <> CommandName OrElse m_strCommandDescription <> CommandDescription OrElse
            m_imgIcon IsNot Icon OrElse m_lstShortCutKeys Is Nothing OrElse Not m_lstShortCutKeys.SequenceEqual(Keys)
        m_strCommandName = CommandName
        m_strCommandDescription = CommandDescription
        m_imgIcon = Icon
        m_lstShortCutKeys = Keys
        If Changed Then SetProperties()
    End Sub

    ''' <summary>
    ''' Tells the controls showing this command to read its properties again.
    ''' </summary>
    Protected Sub SetProperties()
        RaiseEvent PropertiesChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Tells the controls showing this command that its state changed.
    ''' </summary>
    Protected Sub OnPropertiesChanged()
        SetProperties()
    End Sub

    Friend Sub SetPropertiesIfInitialised()
        If m_blnIsInitialised Then SetProperties()
    End Sub

    Protected Friend Overridable Sub Initialise(ByVal Table As FENSALIXDataTable, ByVal Owner As ICCCCommandOwner) Implements ICCCCommand.Initialise
        m_Table = Table
        m_Owner = Owner
        m_blnIsInitialised = True
        SetProperties()
    End Sub

    Public ReadOnly Property Table() As FENSALIXDataTable Implements ICCCCommand.Table
        Get
            Return m_Table
        End Get
    End Property

    Public ReadOnly Property Owner() As ICCCCommandOwner Implements ICCCCommand.Owner
        Get
            Return m_Owner
        End Get
    End Property

    Public Overridable ReadOnly Property Icon() As System.Drawing.Image Implements ICCCCommand.Icon
        Get
            Return m_imgIcon
        End Get
    End Property

    Private m_blnIsSystemCommand As Boolean
    Private m_blnIsVisible As Boolean = True
    Private m_blnIsEnabled As Boolean = True

    ''' <summary>
    ''' Set by the owner for the commands it creates itself.
    ''' </summary>
    Public Property IsSystemCommand() As Boolean
        Get
            Return m_blnIsSystemCommand
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsSystemCommand = Value
        End Set
    End Property

    Private ReadOnly Property ICCCCommand_IsSystemCommand() As Boolean Implements ICCCCommand.IsSystemCommand
        Get
            Return m_blnIsSystemCommand
        End Get
    End Property

    Public ReadOnly Property IsExecuting() As Boolean Implements ICCCCommand.IsExecuting
        Get
            Return m_blnIsExecuting
        End Get
    End Property

    Public Property CommandName() As String
        Get
            Return GetCommandName()
        End Get
        Set(ByVal Value As String)
            m_strCommandName = Value
            SetPropertiesIfInitialised()
        End Set
    End Property

    Public Property CommandDescription() As String
        Get
            Return GetCommandDescription()
        End Get
        Set(ByVal Value As String)
            m_strCommandDescription = Value
            SetPropertiesIfInitialised()
        End Set
    End Property

    ''' <summary>
    ''' The enabled flag set by the designer or the owner; GetIsEnabled adds the run-time rules.
    ''' </summary>
    Public Property IsEnabled() As Boolean
        Get
            Return m_blnIsEnabled
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsEnabled = Value
            SetPropertiesIfInitialised()
        End Set
    End Property

    ''' <summary>
    ''' The visible flag set by the designer or the owner; GetIsVisible adds the run-time rules.
    ''' </summary>
    Public Property IsVisible() As Boolean
        Get
            Return m_blnIsVisible
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsVisible = Value
            SetPropertiesIfInitialised()
        End Set
    End Property

    Public Overridable Function GetIsEnabled() As Boolean Implements ICCCCommand.GetIsEnabled
        Return m_blnIsEnabled AndAlso Not m_blnIsDisposed
    End Function

    Public Overridable Function GetIsVisible() As Boolean Implements ICCCCommand.GetIsVisible
        Return m_blnIsVisible
    End Function

    Protected Overridable Function GetCommandName() As String
        Return m_strCommandName
    End Function

    Protected Overridable Function GetCommandDescription() As String
        Return m_strCommandDescription
    End Function

    ''' <summary>
    ''' The name and description as SetProperties gave them, past any override in between.
    ''' </summary>
    Protected Function GetCommandNameAsSet() As String
        Return m_strCommandName
    End Function

    Protected Function GetCommandDescriptionAsSet() As String
        Return m_strCommandDescription
    End Function

    Private Function ICCCCommand_GetCommandName() As String Implements ICCCCommand.GetCommandName
        Return GetCommandName()
    End Function

    Private Function ICCCCommand_GetCommandDescription() As String Implements ICCCCommand.GetCommandDescription
        Return GetCommandDescription()
    End Function

    Public Overridable Function GetShortCutKeys() As List(Of Keys) Implements ICCCCommand.GetShortCutKeys
        Return m_lstShortCutKeys
    End Function

    ''' <summary>
    ''' Commands that change data are disabled while their grid is in search mode.
    ''' </summary>
    Protected Overridable Function GetShouldDisableCommandInSearchMode() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Core commands (save, new, delete ...) get the highlighted button style.
    ''' </summary>
    Public Overridable Function GetIsCoreCommand() As Boolean
        Return False
    End Function

    Public Overridable Function GetCoreCommandColour() As System.Drawing.Color
        Return BrivaBexStandardAppearanceLibrary.CoreCommandColourPrimary
    End Function

    ''' <summary>
    ''' The form the command's owner is on.
    ''' </summary>
    Protected Function FindForm() As CCCbaseForm
        If m_Owner Is Nothing Then Return Nothing
        Return m_Owner.FindForm()
    End Function

    ''' <summary>
    ''' Opens a form as a child of the owner's form (modal when there is none).
    ''' </summary>
    Protected Sub OpenChildForm(ByVal frm As Form)
        Dim frmOwner As CCCbaseForm = FindForm()
        If frmOwner IsNot Nothing Then
            frmOwner.OpenChildForm(frm)
        Else
            FENSALIXFormOpener.OpenFormModal(frm)
        End If
    End Sub

    ''' <summary>
    ''' The current user's permissions on the command's table (none without a table).
    ''' </summary>
    Public ReadOnly Property DoesUserHaveEditPermission() As Boolean
        Get
            Return m_Table IsNot Nothing AndAlso m_Table.DoesUserHaveEditPermission
        End Get
    End Property

    Public ReadOnly Property DoesUserHaveAddPermission() As Boolean
        Get
            Return m_Table IsNot Nothing AndAlso m_Table.DoesUserHaveAddPermission
        End Get
    End Property

    Public ReadOnly Property DoesUserHaveDeletePermission() As Boolean
        Get
            Return m_Table IsNot Nothing AndAlso m_Table.DoesUserHaveDeletePermission
        End Get
    End Property

    Public ReadOnly Property DoesUserHaveBulkUpdatePermission() As Boolean
        Get
            Return m_Table IsNot Nothing AndAlso m_Table.DoesUserHaveBulkUpdatePermission
        End Get
    End Property

    Public Sub Execute(ByVal ctl As System.Windows.Forms.Control) Implements ICCCCommand.Execute
        Execute(ctl, False)
    End Sub

    ''' <summary>
    ''' Runs the command when it is visible and enabled and the owner's commands are not all
    ''' disabled; a handler of Executing can cancel it. A command never runs inside itself.
    ''' No data layer here checks concurrency, so DisableConcurrencyChecking changes nothing.
    ''' </summary>
    Public Sub Execute(ByVal ctl As System.Windows.Forms.Control, ByVal DisableConcurrencyChecking As Boolean) Implements ICCCCommand.Execute
        If m_blnIsExecuting OrElse m_blnIsExecutingAnyCommand Then Exit Sub
        If Not (GetIsVisible() AndAlso GetIsEnabled()) Then Exit Sub
        If m_Owner IsNot Nothing Then
            Dim lst = m_Owner.GetCommands(False)
            If lst IsNot Nothing AndAlso lst.TemporarilyDisableAllCommands Then Exit Sub
        End If

        Dim e As New FENSALIXCommandCancelEventArgs(Me)
        RaiseEvent Executing(Me, e)
        If e.Cancel Then Exit Sub

        m_blnIsExecuting = True
        m_blnIsExecutingAnyCommand = True
        Try
            ExecuteCore(ctl)
        Finally
            m_blnIsExecuting = False
            m_blnIsExecutingAnyCommand = False
        End Try

        RaiseEvent Executed(Me, New FENSALIXCommandEventArgs(Me))
        If m_Owner IsNot Nothing AndAlso Not m_blnIsDisposed Then
            Dim lst = m_Owner.GetCommands(False)
            If lst IsNot Nothing Then lst.RefreshAllCommands()
        End If
    End Sub

    Protected MustOverride Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

    ''' <summary>
    ''' Runs the command when the keys are one of its shortcut keys; True when they are.
    ''' </summary>
    Public Function KeysPressed(ByVal Keys As System.Windows.Forms.Keys) As Boolean Implements ICCCCommand.KeysPressed
        Dim lst = GetShortCutKeys()
        If lst Is Nothing OrElse Not lst.Contains(Keys) Then Return False
        If Not (GetIsVisible() AndAlso GetIsEnabled()) Then Return False
        Dim ctl As Control = TryCast(m_Owner, Control)
        Execute(ctl)
        Return True
    End Function

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        m_blnIsDisposed = True
        If disposing Then
            m_Owner = Nothing
            m_Table = Nothing
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
