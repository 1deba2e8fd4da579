' An import wizard that registers five steps in a fixed order and decides, from the definitions of
' the files being imported, whether the import options step is shown. It also holds filter
' settings for import type IDs, category names, an AND/OR operator and a non-fixed-only flag.
' These are set through overloads of one method, or through a separate setter, and exposed to
' other code through properties.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXImportWizard
    Inherits CCCbaseImportWizard

    ''' <summary>
    ''' Defaults to True. Nothing in this class reads it besides the property.
    ''' </summary>
    Private m_AllowSelectMultipleImports As Boolean = True

#Region "Constructor"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

    Public Property AllowSelectMultipleImports() As Boolean
        Get
            Return m_AllowSelectMultipleImports
        End Get
        Set(ByVal Value As Boolean)
            m_AllowSelectMultipleImports = Value
        End Set
    End Property

    ''' <summary>
    ''' The steps are added before base initialisation runs: pick files, options, importing,
    ''' summary, final.
    ''' </summary>
    Public Overrides Sub OnWizardInitialise()
        'Add the wizard steps that are relevant to the import process
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizardStep_PickFiles)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizardStep_ImportOptions)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizardStep_Importing)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizardStep_ImportSummary)(Me))
        AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXImportWizardStep_FinalStep)(Me))
        MyBase.OnWizardInitialise()
    End Sub

    ''' <summary>
    ''' Only the options step (or a type derived from it) gets its decision here. Every other step
    ''' keeps the ShouldStepOccur value already in the event args.
    ''' </summary>
    Public Overrides Sub OnWizardShouldStepOccur(sender As Object, e As WizardOccurArgs)
        'when the import wizard first starts until we know what the import files are we cant tell which
        'steps should run so default everything to run. Therefore when this event fires we can use the 
        'import definitions to ask if the import options page should run
        If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXImportWizardStep_ImportOptions)) Then
            e.ShouldStepOccur = ShouldOptionStepOccur()
        End If
    End Sub

    ''' <summary>
    ''' Returns True as soon as any file controller's definition allows the user to change import
    ''' behaviour or names an options panel. It returns False when no controller qualifies or the
    ''' list is empty. Example: file 1 has the flag False and a blank panel name, and file 2 names a
    ''' panel, so the loop exits on file 2 with True. Item(0) requires each definition table to hold
    ''' at least one row.
    ''' </summary>
    Public Function ShouldOptionStepOccur() As Boolean
        Dim bOccurs As Boolean = False
        For Each fileCon As CCCbaseImportController In ImportSession.FileImportControllers
            With fileCon.ImportDefinition.ImportDefinition.Item(0)
                If .AllowUserToChangeImportBehaviour OrElse Not FENSALIXBlankLibrary.IsBlank(.ImportOptionPanelName) Then
                    bOccurs = True
                    Exit For
                End If
            End With
        Next
        Return bOccurs
    End Function

#Region "Filters"


    Private m_ShowNonFixedImportOnly As Boolean
    Public ReadOnly Property ShowNonFixedImportOnly() As Boolean
        Get
            Return m_ShowNonFixedImportOnly
        End Get
    End Property

    ''' <summary>
    ''' The filter lists are created once and never replaced. The read-only properties return the
    ''' live lists, so callers can change their contents directly.
    ''' </summary>
    Private m_FilteredFileImportTypeID As New List(Of Guid)
    Public ReadOnly Property FilteredFileImportTypeID() As List(Of Guid)
        Get
            Return m_FilteredFileImportTypeID
        End Get
    End Property

    Public Property FilteredFileImportOperator As LogicAndOr

    Private m_lstFilteredFileImportCategoryName As New List(Of String)
    Public ReadOnly Property FilteredFileImportCategoryName() As List(Of String)
        Get
            Return m_lstFilteredFileImportCategoryName
        End Get
    End Property

    ''' <summary>
    ''' Both lists are cleared even when their argument is Nothing, so passing Nothing empties that
    ''' filter rather than keeping the earlier values. The operator is always overwritten.
    ''' </summary>
    Public Sub SetImportTypeImportCategoryFilters(FilteredImportCategoryName As IEnumerable(Of String), FilterOperator As LogicAndOr, FilteredImportTypeID As IEnumerable(Of Guid))

        FilteredFileImportTypeID.Clear()
        If FilteredImportTypeID IsNot Nothing Then
            FilteredFileImportTypeID.AddRange(FilteredImportTypeID)
        End If
        FilteredFileImportCategoryName.Clear()
        If FilteredImportCategoryName IsNot Nothing Then
            FilteredFileImportCategoryName.AddRange(FilteredImportCategoryName)
        End If
        FilteredFileImportOperator = FilterOperator

    End Sub

    ''' <summary>
    ''' Uses And as the operator.
    ''' </summary>
    Public Sub SetImportTypeImportCategoryFilters(FilteredImportCategoryName As IEnumerable(Of String), FilteredImportTypeID As IEnumerable(Of Guid))
        SetImportTypeImportCategoryFilters(FilteredImportCategoryName, LogicAndOr.[And], FilteredImportTypeID)
    End Sub

    ''' <summary>
    ''' Uses And and clears any type ID filter, since Nothing is passed for the IDs.
    ''' </summary>
    Public Sub SetImportTypeImportCategoryFilters(FilteredImportCategoryName As IEnumerable(Of String))
        SetImportTypeImportCategoryFilters(FilteredImportCategoryName, LogicAndOr.[And], Nothing)
    End Sub

    ''' <summary>
    ''' This is the only way to change the flag, because ShowNonFixedImportOnly is read-only.
    ''' </summary>
    Public Sub SetToShowNonFixedImportOnly(ToShowNonFixedImportOnly As Boolean)
        m_ShowNonFixedImportOnly = ToShowNonFixedImportOnly
    End Sub

#End Region

End Class
