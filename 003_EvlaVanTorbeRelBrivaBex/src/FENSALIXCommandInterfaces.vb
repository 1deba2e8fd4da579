' Contracts for commands that an owner such as a grid or details form holds and runs, and for the
' application context that describes what a screen shows. A command is given a table and an owner
' through Initialise. It answers enabled, visible, name and shortcut queries, and raises Executing
' with cancel-style arguments and Executed with plain ones. An owner hands back its command list
' and form, and a context can point back to its command owner. A context provider supplies one
' main context plus any secondary contexts.
Imports Common = EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Because commands inherit IDisposable, whoever creates one is responsible for disposing it.
''' </summary>
Public Interface ICCCCommand
    Inherits IDisposable

    Sub Initialise(ByVal Table As Common.CCCDataTable, ByVal Owner As ICCCCommandOwner)

    'Properties:
    Function GetIsEnabled() As Boolean
    Function GetIsVisible() As Boolean
    Function GetCommandName() As String
    Function GetCommandDescription() As String
    ''' <summary>
    ''' The result is a list, so one command can carry several shortcut combinations, while
    ''' KeysPressed tests a single Keys value against the command.
    ''' </summary>
    Function GetShortCutKeys() As List(Of System.Windows.Forms.Keys)
    ReadOnly Property Icon() As System.Drawing.Image
    ReadOnly Property Owner() As ICCCCommandOwner
    ReadOnly Property Table() As Common.CCCDataTable
    ReadOnly Property IsSystemCommand() As Boolean

    'Methods:
    Sub Execute(ByVal ctl As Windows.Forms.Control)
    ''' <summary>
    ''' This overload adds a flag for turning off concurrency checking; the single-argument overload
    ''' takes only the control.
    ''' </summary>
    Sub Execute(ByVal ctl As Windows.Forms.Control, ByVal DisableConcurrencyChecking As Boolean)
    Function KeysPressed(ByVal Keys As System.Windows.Forms.Keys) As Boolean
    
    'EventHandlers
    ReadOnly Property IsExecuting() As Boolean
    Event Executing As FENSALIXCommandCancelEventHandler
    Event Executed As FENSALIXCommandEventHandler

    Event PropertiesChanged As System.EventHandler
End Interface

Public Interface ICCCCommandChecked
    Inherits ICCCCommand

    Property Checked() As Boolean
End Interface

Public Interface ICCCCommandWithValue
    Inherits ICCCCommand

    Property Value() As Object
End Interface

Public Interface ICCCCommandButton
    Sub SetProperties()
End Interface

Public Interface ICCCCommandOwner
    ''' <summary>
    ''' The Boolean lets a caller ask for the command list with or without first making sure the
    ''' commands are set up.
    ''' </summary>
    Function GetCommands(ByVal EnsureCommandsAreSetup As Boolean) As FENSALIXCommandList
    Function FindForm() As CCCbaseForm
End Interface

Public Interface ICCCApplicationContext
    ReadOnly Property DataSourceID() As Guid
    Function GetContextType() As ContextType
    Function GetItems() As Common.FENSALIXDataRow()
    Function GetSelectedItem() As Common.FENSALIXDataRow
    Function GetFilter() As Common.FENSALIXDataViewDataSet
    Function GetDataTable() As Common.CCCDataTable
    Function GetUniqueStringForContext() As String
    ReadOnly Property IsGrid() As Boolean
    ReadOnly Property IsDetailsForm() As Boolean
    ReadOnly Property IsSchedule() As Boolean
    ReadOnly Property KeyExistsInDatabase() As Boolean
    Sub ApplyFilter()
    Function GetCommandOwner() As ICCCCommandOwner 'Returns either the DataGrid or the Details Form
    ReadOnly Property IsVisible() As Boolean 'Required to check commands, because commands are not linked to Information Panes:
    ''' <summary>
    ''' This returns another context of the same interface, so contexts can be chained through their
    ''' callers.
    ''' </summary>
    Function GetCallingContext() As ICCCApplicationContext

    Function GetPrintableItems() As Common.ICCCPrintableItem()
    Function GetRelatedItems() As Common.FENSALIXDataRow()
    ReadOnly Property ShouldDisplayNotes As Boolean
    ReadOnly Property IsFloatingWindow As Boolean
    ReadOnly Property ContextName As String 'Returns "Packages", "Categories" etc
    ReadOnly Property ContextDescription As String
End Interface

Public Interface ICCCApplicationContextProvider
    Function GetMainContext() As ICCCApplicationContext
    Function GetSecondaryContexts() As ICCCApplicationContext()
End Interface

Public Enum ContextType
    HasContext
    IgnoreMeImNotHere
    NoContext
    IgnoreMeImNotHereEvenForHelp
End Enum
