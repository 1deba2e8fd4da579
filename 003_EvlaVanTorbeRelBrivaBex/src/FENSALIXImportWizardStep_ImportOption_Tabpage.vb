''' <summary>
''' Wraps one import option unit in a Janus tab page so the option step can sit on a tab. Initialise
''' stores the session and controller, builds the unit, docks it to fill the page, and then
''' initialises it with the same arguments. SelectedImportBehaviour, ValidatePage and StoreData all
''' pass straight to the unit, so Initialise must run before any of them. Each Initialise call
''' creates and adds a new unit.
''' </summary>
Public Class FENSALIXImportWizardStep_ImportOption_Tabpage
    Inherits Janus.Windows.UI.Tab.UITabPage

    Private _MyImportController As EvlaVan.TorbeRel.VallaDor.CCCbaseImportController
    Private _MyImportSession As EvlaVan.TorbeRel.VallaDor.FENSALIXImportSession
    Private _ImportOptionUnit As FENSALIXImportWizardStep_ImportOptionPanelUnit

    Public ReadOnly Property MyImportDefinition As EvlaVan.TorbeRel.VallaDor.FENSALIXFileImportDefinitionDataSet
        Get
            Return Me.MyImportController?.ImportDefinition
        End Get
    End Property

    Public Property MyImportController As EvlaVan.TorbeRel.VallaDor.CCCbaseImportController
        Get
            Return _MyImportController
        End Get
        Set(ByVal Value As EvlaVan.TorbeRel.VallaDor.CCCbaseImportController)
            _MyImportController = Value
        End Set
    End Property

    Public Property MyImportSession As EvlaVan.TorbeRel.VallaDor.FENSALIXImportSession
        Get
            Return _MyImportSession
        End Get
        Set(ByVal Value As EvlaVan.TorbeRel.VallaDor.FENSALIXImportSession)
            _MyImportSession = Value
        End Set
    End Property

    Public Property ImportOptionUnit As FENSALIXImportWizardStep_ImportOptionPanelUnit
        Get
            Return _ImportOptionUnit
        End Get
        Set(ByVal value As FENSALIXImportWizardStep_ImportOptionPanelUnit)
            _ImportOptionUnit = value
        End Set
    End Property

    Public ReadOnly Property SelectedImportBehaviour() As EvlaVan.TorbeRel.VallaDor.ImportBehaviour
        Get
            ' Reads the unit's combo, so it needs Initialise to have run and a behaviour to be
            ' selected.
            Return ImportOptionUnit.SelectedImportBehaviour
        End Get
    End Property

    ''' <summary>
    ''' Shows the source by default.
    ''' </summary>
    Public Sub Initialise(ByVal Session As EvlaVan.TorbeRel.VallaDor.FENSALIXImportSession, ByVal ImportController As EvlaVan.TorbeRel.VallaDor.CCCbaseImportController)
        Initialise(Session, ImportController, True)
    End Sub


    Public Overridable Sub Initialise(ByVal Session As EvlaVan.TorbeRel.VallaDor.FENSALIXImportSession _
                                      , ByVal ImportController As EvlaVan.TorbeRel.VallaDor.CCCbaseImportController _
                                      , ByVal ShouldShowSource As Boolean)
        MyImportController = ImportController
        MyImportSession = Session

        ' The unit is created and added to the page before its own Initialise runs.
        CreateImportOptionUnit()

        ImportOptionUnit.Initialise(Session, ImportController, ShouldShowSource)
    End Sub

    Private Sub CreateImportOptionUnit()
        ' Takes the instance from the generic object factory and sets its docking, name and tab
        ' order before adding it.
        Me.ImportOptionUnit = EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizardStep_ImportOptionPanelUnit)()
        With Me.ImportOptionUnit
            .Dock = DockStyle.Fill
            .Name = "ImportOptionUnit"
            .TabIndex = 0
        End With

        Me.Controls.Add(Me.ImportOptionUnit)
    End Sub

    ''' <summary>
    ''' The unit's rules are returned unchanged.
    ''' </summary>
    Public Overridable Function ValidatePage() As EvlaVan.TorbeRel.VallaDor.FENSALIXBrokenRulesList
        Return Me.ImportOptionUnit.ValidatePanel
    End Function

    ''' <summary>
    ''' The unit writes its panel data and updates the controller's import behaviour.
    ''' </summary>
    Public Overridable Sub StoreData()
        Me.ImportOptionUnit.StoreData()
    End Sub
End Class
