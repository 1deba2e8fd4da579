' Base user control for the option panels of an import wizard, holding the session, the controller
' and the panel-specific import data. Initialise stores the session and controller and clears the
' data, LoadImportData pushes existing data in, and StoreData hands the current data back to the
' controller. ValidatePanel gathers broken rules from the controller and from the overridable
' ValidateOptionData. The generic subclass types the data as T, creates it on first read and
' routes LoadImportData to a typed LoadData.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' All Import OptionPanel Should be derived from this.
''' </summary>
''' <remarks></remarks>
Public Class CCCbaseImportWizard_OptionPanel
    Inherits UserControl

#Region "Member Variables"

    Private _ShouldShowImportBehaviourGroupControls As Boolean = True
    Public Property ShouldShowImportBehaviourGroupControls() As Boolean
        Get
            Return _ShouldShowImportBehaviourGroupControls
        End Get
        Set(ByVal value As Boolean)
            _ShouldShowImportBehaviourGroupControls = value
        End Set
    End Property

    Private _ShouldShowSource As Boolean = True
    Public Property ShouldShowSource() As Boolean
        Get
            Return _ShouldShowSource
        End Get
        Set(ByVal value As Boolean)
            _ShouldShowSource = value
        End Set
    End Property
    Private _MyImportController As CCCbaseImportController
    Public Property MyImportController() As CCCbaseImportController
        Get
            Return _MyImportController
        End Get
        Set(ByVal value As CCCbaseImportController)
            _MyImportController = value
        End Set
    End Property
    Private _MyImportSession As FENSALIXImportSession
    Public Property MyImportSession() As FENSALIXImportSession
        Get
            Return _MyImportSession
        End Get
        Set(ByVal value As FENSALIXImportSession)
            _MyImportSession = value
        End Set
    End Property

    Public ReadOnly Property MyImportDefinition As FENSALIXFileImportDefinitionDataSet
        Get
            ' Yields Nothing rather than failing when no controller has been assigned yet.
            Return MyImportController?.ImportDefinition
        End Get
    End Property

    ''' <summary>
    ''' Protected so the generic subclass can create its typed object lazily in this field;
    ''' Initialise resets it to Nothing.
    ''' </summary>
    Protected m_ImportData As CCCbaseImportData
    Public ReadOnly Property ImportData() As CCCbaseImportData
        Get
            Return m_ImportData
        End Get
    End Property

#End Region

#Region "Public Initialise (Abstracted)"

    Public Overridable Sub Initialise(ByVal Session As FENSALIXImportSession, ByVal ImportController As CCCbaseImportController)

        Me.MyImportController = ImportController
        Me.MyImportSession = Session
        ' Clearing the data means the generic ImportData getter builds a fresh T on its next read,
        ' so data from an earlier session is not carried over.
        Me.m_ImportData = Nothing

    End Sub

#End Region

#Region "Public Store Data"

    Public Overridable Sub StoreData()

        ' The base ImportData returns the field as it is, so this passes Nothing unless the data
        ' was created or assigned earlier; the controller must already be set by Initialise.
        MyImportController.ImportData = ImportData

    End Sub

#End Region

#Region "LoadImportData"

    Public Overridable Sub LoadImportData(ByVal ImportData As CCCbaseImportData)
        'Abstracted
    End Sub

#End Region

#Region "Validation Routines"

    Public Function ValidatePanel() As FENSALIXBrokenRulesList
        Return Me.ValidatePanel(True)
    End Function

    Public Overridable Function ValidatePanel(EnsureImportControllerIsValidated As Boolean) As FENSALIXBrokenRulesList

        Dim objBrokenRules As New FENSALIXBrokenRulesList

        ' Controller rules are appended before the panel's own, and this branch needs
        ' MyImportController to be set.
        If EnsureImportControllerIsValidated Then
            objBrokenRules.AppendRules(Me.MyImportController.EnsureValidated)
        End If

        objBrokenRules.AppendRules(Me.ValidateOptionData())

        Return objBrokenRules

    End Function

    ''' <summary>
    ''' The default adds no rules; subclasses override it with their own field checks.
    ''' </summary>
    Protected Overridable Function ValidateOptionData() As FENSALIXBrokenRulesList
        Return New FENSALIXBrokenRulesList
    End Function

#End Region

#Region "CallBack Event"

    Public Event ValuesUpdated As ValuesUpdatedEventHandler
    Public Delegate Sub ValuesUpdatedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Lets subclasses raise ValuesUpdated with any sender, such as the child control that changed.
    ''' </summary>
    Protected Overridable Sub OnValuesUpdated(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ValuesUpdated(sender, e)
    End Sub

#End Region

End Class

''' <summary>
''' Generic Version of the CCCbaseImportWizard_OptionPanel above.
''' Allows Specific Import Data a to be used with a resultant Option Panel
''' </summary>
''' <remarks></remarks>
Public Class CCCbaseImportWizard_OptionPanel(Of T As {CCCbaseImportData, New})
    Inherits CCCbaseImportWizard_OptionPanel

#Region "ImportData Property"

    ''' <summary>
    ''' Shadows rather than overrides, so callers holding the base type still get the plain field,
    ''' which may be Nothing; only this getter creates the T on demand.
    ''' </summary>
    Public Shadows ReadOnly Property ImportData() As T
        Get
            If m_ImportData Is Nothing Then
                m_ImportData = New T
            End If
            Return m_ImportData
        End Get
    End Property

    ''' <summary>
    ''' Forwards base-typed data to the typed LoadData, and the argument is converted to T on the
    ''' call.
    ''' </summary>
    Public Overrides Sub LoadImportData(ImportData As CCCbaseImportData)
        LoadData(ImportData)
    End Sub

    Public Overridable Sub LoadData(ImportData As T)
        ' Abstracted
    End Sub

#End Region

End Class
