Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Collection of commands - this is associated with a list of controls and/or forms, so that if a control generates an event then the command can perform the appropriate action.
''' We use a strongly typed command list so that all the operations done on a collection can be done in code (where operations like Add, Remove exist within the collection class and can be used to trigger some operation inside the collection when the items are updated).
''' </summary>
''' <remarks>
''' The main operations we use this for are to Initialise the collection with the table and forms that it applies to, and to allow a collection of commands to have events raised by the collection which pick up the events raised in the commands themselves.
''' At one time we were trying to be fancy and some other operations were build in here but they were rarely used and are no longer needed.
''' </remarks>
Public Class CCCCommandList
  Inherits ObjectModel.Collection(Of ICCCCommand)

  ''' <summary>
  ''' If this command list is attached to anything, then this enables some logic which is dependent on the list being attached to something.
  ''' </summary>
  ''' <remarks></remarks>
  Protected m_Owner As ICCCCommandOwner

  ''' <summary>
  ''' When our collection is Initialised, we can pass in everything required to make the commands work. This is usually done as soon as both the 
  ''' collection is created and the table is available.
  ''' Also note ICCCCommandOwner (implemented by Form and Control in CCC)
  ''' </summary>
  ''' <param name="tbl"></param>
  ''' <param name="Owner"></param>
  ''' <remarks></remarks>
  Public Sub Initialise(ByVal tbl As CCCDataTable, ByVal Owner As ICCCCommandOwner)
    ' The owner is stored before the commands are initialised, so each command receives the same
    ' table and owner. Commands added after this call are not initialised here.
    m_Owner = Owner
    'Initialise any commands
    For Each cmd As ICCCCommand In Me
      cmd.Initialise(tbl, m_Owner)
    Next
  End Sub

  'Added this in to try and pass through events from the commands.
  'Ideally this would be done automatically by some sort of delegation patterns in framework 4.
  ' Until we get there, this was the best we found to pass on the events
  ''' <summary>
  ''' Event raised when a command in this collection has been executed.
  ''' </summary>
  ''' <remarks></remarks>
  Public Event CommandExecuted As FENSALIXCommandEventHandler

  ''' <summary>
  ''' Executed and Executing are always passed on immediately. SuspendEvents only holds back
  ''' PropertiesChanged and CollectionChanged.
  ''' </summary>
  Public Overridable Sub OnCommandExecuted(ByVal e As CCCCommandEventArgs)
    RaiseEvent CommandExecuted(Me, e)
  End Sub

  Private Sub ItemCommandExecuted(ByVal Sender As Object, ByVal e As CCCCommandEventArgs)
    OnCommandExecuted(e)
  End Sub

  ''' <summary>
  ''' Event raised when a command in this collection is about to be executed - it can be cancelled if necessary
  ''' </summary>
  ''' <remarks></remarks>
  Public Event CommandExecuting As FENSALIXCommandCancelEventHandler


  Public Overridable Sub OnCommandExecuting(ByVal e As CCCCommandCancelEventArgs)
    RaiseEvent CommandExecuting(Me, e)
  End Sub

  ''' <summary>
  ''' The same event args object is passed on, so a listener on this list that cancels sets Cancel
  ''' on the command's own args.
  ''' </summary>
  Private Sub ItemCommandExecuting(ByVal Sender As Object, ByVal e As CCCCommandCancelEventArgs)
    OnCommandExecuting(e)
  End Sub

  ''' <summary>
  ''' Event raised when the properties in any command in this collection changes
  ''' </summary>
  ''' <remarks></remarks>
  Public Event PropertiesChanged As EventHandler

  Public Overridable Sub OnPropertiesChanged()
    ' While events are suspended, any number of property changes collapse into one pending flag,
    ' which gives a single event on resume.
    If Not m_SuspendEvents Then
      m_PendingPropertiesChanged = False
      RaiseEvent PropertiesChanged(Me, New EventArgs())
    Else
      m_PendingPropertiesChanged = True
    End If
  End Sub

  Private Sub ItemPropertiesChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
    OnPropertiesChanged()
  End Sub

  ''' <summary>
  ''' Event raised when the collection changes
  ''' </summary>
  ''' <remarks></remarks>
  Public Event CollectionChanged As EventHandler
  Public Overridable Sub OnCollectionChanged()
    ' While events are suspended, any number of adds, removes and clears collapse into one
    ' pending CollectionChanged.
    If Not m_SuspendEvents Then
      m_PendingCollectionChanged = False
      RaiseEvent CollectionChanged(Me, New EventArgs())
    Else
      m_PendingCollectionChanged = True
    End If

  End Sub

  Private m_PendingCollectionChanged As Boolean
  Private m_PendingPropertiesChanged As Boolean
  Private m_SuspendEvents As Boolean

  ''' <summary>
  ''' Control whether events should currently be raised or not. This is used to stop events being passed on while something complicated and composite is happening. 
  ''' For example, if we are trying to set ReadOnly then raising an change event before the control as a whole is restored to editing mode can cause it to lose focus if the control gets hidden.
  ''' There are other cases where it can help to prevent a control redrawing as we make lots of changes to it if the control redraws on a change event.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>If events are resumed then a single pending props changed and/or collection changed event may be raised.</remarks>
  Public Property SuspendEvents() As Boolean
    Get
      Return m_SuspendEvents
    End Get
    Set(ByVal Value As Boolean)
      m_SuspendEvents = Value
      ' Resuming raises the pending CollectionChanged before the pending PropertiesChanged.
      ' Setting True only stops raising and triggers nothing.
      If Not m_SuspendEvents And m_PendingCollectionChanged Then
        OnCollectionChanged()
      End If
      If Not m_SuspendEvents And m_PendingPropertiesChanged Then
        OnPropertiesChanged()
      End If
    End Set
  End Property

  Protected Overrides Sub ClearItems()
    'Remember to clear a command's property change event when it is removed from the list - this prevents referencing errors on forms so that forms can be completely removed from memory.
    For Each cmd As ICCCCommand In Me
      RemoveHandler cmd.PropertiesChanged, AddressOf ItemPropertiesChanged
      RemoveHandler cmd.Executing, AddressOf ItemCommandExecuting
      RemoveHandler cmd.Executed, AddressOf ItemCommandExecuted
    Next
    MyBase.ClearItems()
    ' Raised even if the list was already empty.
    OnCollectionChanged()
  End Sub

  ''' <summary>
  ''' When a command is added to the list then catch the event raised when the properties of that command change.
  ''' </summary>
  ''' <param name="index"></param>
  ''' <param name="item"></param>
  ''' <remarks></remarks>
  Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ICCCCommand)
    MyBase.InsertItem(index, item)
    ' Every Add passes through here, so adding the same command twice attaches its handlers
    ' twice and its events are passed on twice. EnsureCommandIsAdded avoids the duplicate.
    AddHandler item.PropertiesChanged, AddressOf ItemPropertiesChanged
    AddHandler item.Executing, AddressOf ItemCommandExecuting
    AddHandler item.Executed, AddressOf ItemCommandExecuted
    OnCollectionChanged()
  End Sub

  Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As ICCCCommand)
    Dim objOldItem As ICCCCommand = Me.Item(index)
    If objOldItem IsNot Nothing Then
      RemoveHandler objOldItem.PropertiesChanged, AddressOf ItemPropertiesChanged
      RemoveHandler objOldItem.Executing, AddressOf ItemCommandExecuting
      RemoveHandler objOldItem.Executed, AddressOf ItemCommandExecuted
    End If
    ' Replacing by index moves the handlers to the new item, but raises no CollectionChanged.
    MyBase.SetItem(index, item)
    AddHandler item.PropertiesChanged, AddressOf ItemPropertiesChanged
    AddHandler item.Executing, AddressOf ItemCommandExecuting
    AddHandler item.Executed, AddressOf ItemCommandExecuted
  End Sub

  Protected Overrides Sub RemoveItem(ByVal index As Integer)
    Dim objItem As ICCCCommand = Me.Item(index)
    If Not objItem Is Nothing Then
      ' Detaching stops the removed command from keeping this list alive through its event
      ' delegates.
      RemoveHandler objItem.PropertiesChanged, AddressOf ItemPropertiesChanged
      RemoveHandler objItem.Executing, AddressOf ItemCommandExecuting
      RemoveHandler objItem.Executed, AddressOf ItemCommandExecuted
    End If
    MyBase.RemoveItem(index)
    OnCollectionChanged()
  End Sub

  ''' <summary>
  ''' Find a specific command from a class implementing ICCCCommand by trying to find the command with our requested class name. Uses very similar logic to CCCTypeLibrary.GetImplementation(Of T)()
  ''' </summary>
  ''' <param name="CommandType"></param>
  ''' <returns></returns>
  ''' <remarks>This is the recommended for finding the correct command in the collection in preference to the
  ''' non-specific version which takes a command name as a string</remarks>
  Public Function FindCommand(ByVal CommandType As Type) As ICCCCommand
    'First check to see if there's one with this type defined
    Dim objRequestedCommand As ICCCCommand = Nothing
    ' An exact type match wins, and the first one found is returned even if a subclass instance
    ' appears earlier.
    For Each objThisCommand In Me
      If objThisCommand.GetType Is CommandType Then
        objRequestedCommand = objThisCommand
        Exit For
      End If
    Next
    'If none defined with this exact type then try to find something that this type implements
    If objRequestedCommand Is Nothing Then
      For Each objTestCommand In Me
        ' An inherited match is returned only if it is unique. With A and B both deriving from
        ' Base, FindCommand(GetType(Base)) returns Nothing, while FindCommand(GetType(A))
        ' returns A.
        If CCCTypeLibrary.IsSameOrInheritedFrom(objTestCommand.GetType, CommandType) Then
          If objRequestedCommand IsNot Nothing Then
            'We have already found one, so we have an ambiguous case where two or more objects in the collection implement a common parent, and GetImplementation will throw an error. Set our return result invalid and exit for
            objRequestedCommand = Nothing
            Exit For
          Else
            objRequestedCommand = objTestCommand
          End If
        End If
      Next
    End If
    Return objRequestedCommand
  End Function

  ''' <summary>
  ''' Try to find a command from the collection with the specified CommandName - better to use the version of FindCommand which uses a type parameter instead.
  ''' This is only provided as a last-ditch way to grab a command based on the name in cases where there is a command which is hard-typed in code but in a class which
  ''' lives in a location where we can't reference it.
  ''' </summary>
  ''' <param name="CommandName">The Short Description of the command we need to find</param>
  ''' <returns>If there are multiple commands in the collection with this 'short description', then the first one is returned. If not found
  ''' Nothing is returned</returns>
  ''' <remarks></remarks>
  Public Function FindCommand(ByVal CommandName As String) As ICCCCommand
    Dim objRequestedCommand As ICCCCommand = Nothing
    For Each objThisCommand As ICCCCommand In Me
      ' The name match is ordinal and ignores case, so "save" finds "Save". The first match
      ' wins, and if none matches the result is Nothing.
      If String.Equals(objThisCommand.GetCommandName(), CommandName, StringComparison.OrdinalIgnoreCase) Then
        objRequestedCommand = objThisCommand
        Exit For
      End If
    Next
    Return objRequestedCommand
  End Function


  ''' <summary>
  ''' Add the command if it's not currently in our collection
  ''' </summary>
  ''' <param name="cmd"></param>
  ''' <remarks></remarks>
  Public Sub EnsureCommandIsAdded(cmd As ICCCCommand)
    ' Nothing is ignored. Contains uses the default equality of the command, so the same
    ' instance is never added twice.
    If cmd IsNot Nothing AndAlso Not Me.Contains(cmd) Then
      Add(cmd)
    End If
  End Sub

  ''' <summary>
  ''' Replace an existing command in the collection with a new command. For simplicity, you can pass Nothing as the old command to avoid possibly usuing this if you don't currently know (or care about) whether the command is already present in a list of commands.
  ''' </summary>
  ''' <param name="OldCommand">The existing command to remove from the list</param>
  ''' <param name="NewCommand">The new command to add to the list - it is assumed that this command is not already in the collection</param>
  ''' <remarks>Note that the OldCommand is not removed but the NewCommand is not added if it is already present in the collection</remarks>
  Public Sub ReplaceCommand(ByVal OldCommand As ICCCCommand, _
                            ByVal NewCommand As ICCCCommand)
    ReplaceCommand(OldCommand, NewCommand, Nothing)
  End Sub

  ''' <summary>
  ''' Replace the command with the specified name with a new command. If the command is not present in the list then the new command is still added otherwise nothing happens.
  ''' </summary>
  ''' <param name="CommandName">The Short Description of the command we need to replace</param>
  ''' <param name="NewCommand"></param>
  ''' <remarks>Note that if there are multiple instances of the command in the collection only the first one will be replaced.</remarks>
  Public Sub ReplaceCommand(ByVal CommandName As String, _
                            ByVal NewCommand As ICCCCommand)
    CCCCheck.CheckNotNothing(NewCommand, "NewCommand")
    Dim objOldCommand As ICCCCommand = FindCommand(CommandName)
    ' The new command is appended at the end, not at the removed command's position. If the name
    ' is not found, the new command is still appended.
    If objOldCommand IsNot Nothing Then Remove(objOldCommand)
    EnsureCommandIsAdded(NewCommand)
  End Sub

  ''' <summary>
  ''' Create a new instance of a command of the specified type, and either replace the command with the specified name with a new command, or add it if it's not already present
  ''' </summary>
  ''' <typeparam name="T">Any type which implements ICCCCommand</typeparam>
  ''' <param name="CommandName">The Short Description of the command we need to add or replace</param>
  ''' <returns>The newly created command</returns>
  ''' <remarks>This method is intended to be an improvement on using FindCommand and ReplaceCommand as it avoids requiring an enum to define the command when the command type itself already contains all this information and more.</remarks>
  Public Function MakeCommand(Of T As ICCCCommand)(CommandName As String) As T
    ' The new instance is created through the factory with this list passed in. It then replaces
    ' any command with that name, or is appended.
    Dim objNewCommand As T = CCCObjectFactory.CreateObject(Of T)(Me)
    ReplaceCommand(CommandName, objNewCommand)
    Return objNewCommand
  End Function

  ''' <summary>
  ''' Replace an existing command in the collection with a new command. If you wish to ensure that the NewCommand replaces a certain type of command in the list (eg to add a new command of a derived type),
  ''' then ensure that the BaseTypeCommandMustSupport is a parent type of the NewCommand. If it isn't then an error message is thrown. If it is then the NewCommand will be added in place of the OldCommand
  ''' even if the OldCommand is not present in the list.
  ''' </summary>
  ''' <param name="OldCommand">The existing command to remove from the list</param>
  ''' <param name="NewCommand">The new command to add to the list - it is assumed that this command is not already in the collection</param>
  ''' <param name="BaseTypeCommandMustSupport">If not nothing, then this must be a parent type of the NewCommand. It indicates that the OldCommand must be implementing the same type, and that
  ''' by replacing it with an object of this type then we are replacing one command which does something with another command which also does the same thing, just possibly in a different way.</param>
  ''' <remarks>This is most useful when adding a second command to a collection which will completely replace one which exists in the collection now. Not only does the new command appear in it's place but also if any behaviours
  ''' which were previously attached to the old command are to be copied to the new command.
  ''' Note that if the old command is not present then the test is not done, and the supporting objects still behave as if the old command was present, so the new command will always be added.
  ''' Note that the OldCommand is not removed but the NewCommand is not added if it is already present in the collection
  ''' The CommandDefinitionType of both commands will also need to be the same.</remarks>
  Public Sub ReplaceCommand(ByVal OldCommand As ICCCCommand, _
                            ByVal NewCommand As ICCCCommand, ByVal BaseTypeCommandMustSupport As Type)
    CCCCheck.CheckNotNothing(NewCommand, "NewCommand")
    If OldCommand IsNot Nothing Then
      ' The type check runs before anything is removed, so a failed check throws and leaves the
      ' list unchanged. No check is made when OldCommand is Nothing.
      If BaseTypeCommandMustSupport IsNot Nothing Then
        If Not CCCTypeLibrary.IsSameOrInheritedFrom(NewCommand.GetType(), BaseTypeCommandMustSupport) Then
          Throw New CCCTechnicalException(OldCommand.ToString & " cannot replace the existing command, it must be replaceable with type " & BaseTypeCommandMustSupport.Name)
        End If
      End If
      ' Remove simply returns False if OldCommand is not in the list, and NewCommand is still
      ' added.
      Remove(OldCommand)
    End If
    EnsureCommandIsAdded(NewCommand)
  End Sub

  ''' <summary>
  ''' Find out whether any command has the indicated keys
  ''' </summary>
  ''' <param name="e"></param>
  ''' <returns>True if this key is assigned to a command.</returns>
  ''' <remarks></remarks>
  Public Function KeysPressed(ByVal e As Keys) As Boolean
    For Each objThisCommand As ICCCCommand In Me
      ' The first command that claims the keys ends the search, so later commands are not asked.
      If objThisCommand.KeysPressed(e) Then Return True
    Next
    Return False
  End Function

  ''' <summary>
  ''' Refresh the properties of all commands in this collection
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub RefreshAllCommands()
    For Each objThisCommand As ICCCCommand In Me
      Dim cmd As CCCbaseCommand = TryCast(objThisCommand, CCCbaseCommand)
      If cmd IsNot Nothing Then
        ' Only CCCbaseCommand instances are refreshed. Other ICCCCommand implementations keep
        ' their current state.
        cmd.SetPropertiesIfInitialised()
      End If
    Next
  End Sub

  Private m_blnTemporarilyDisableAllCommands As Boolean
  ''' <summary>
  ''' By setting this to True, we temporarily disable all commands so they take no action - they are also then all disabled on the form
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property TemporarilyDisableAllCommands() As Boolean
    Get
      Return m_blnTemporarilyDisableAllCommands
    End Get
    Set(ByVal Value As Boolean)
      m_blnTemporarilyDisableAllCommands = Value
      ' All commands are refreshed on every set, even when the value does not change.
      RefreshAllCommands()
    End Set
  End Property

End Class
