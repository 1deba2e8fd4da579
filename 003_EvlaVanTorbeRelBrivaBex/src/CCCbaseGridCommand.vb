Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Base of the commands a data grid owns: Grid is the owner as a grid. Commands that change data
''' are disabled while the grid is in search mode.
''' </summary>
<System.ComponentModel.TypeConverter("System.ComponentModel.ExpandableObjectConverter")>
Public MustInherit Class CCCbaseGridCommand
    Inherits CCCbaseCommand

    Protected Sub New()
        MyBase.New()
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
     System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Grid() As ICCCDataGrid
        Get
            Return TryCast(Owner, ICCCDataGrid)
        End Get
    End Property

    Public Overrides Function GetIsEnabled() As Boolean
        Return GetIsEnabledForGrid()
    End Function

    ''' <summary>Whether the owning grid may reload its data from the database.</summary>
    Protected ReadOnly Property AllowReloadData As Boolean
        Get
            Return Grid IsNot Nothing AndAlso Grid.AllowReloadData
        End Get
    End Property

    Protected ReadOnly Property IsDesignTime As Boolean
        Get
            Return BrivaBexLibrary.GetIsDesignTime(TryCast(Owner, Control))
        End Get
    End Property

    ''' <summary>The execution context of the form the grid sits on, or of the grid's context.</summary>
    Protected Function CreateExecutionContext() As CCCExecutionContext
        Dim ctl As Control = TryCast(Owner, Control)
        Dim frm As CCCbaseForm = If(ctl Is Nothing, Nothing, TryCast(ctl.FindForm(), CCCbaseForm))
        If frm IsNot Nothing Then Return frm.CreateExecutionContext()
        Return New CCCExecutionContext({If(Grid Is Nothing, Nothing, Grid.GetContextName())})
    End Function

    ''' <summary>
    ''' The enabled rule every grid command shares, for commands whose direct base adds its own.
    ''' </summary>
    Protected Function GetIsEnabledForGrid() As Boolean
        If Not MyBase.GetIsEnabled() Then Return False
        If Grid IsNot Nothing AndAlso Grid.IsSearchMode AndAlso GetShouldDisableCommandInSearchMode() Then Return False
        Return True
    End Function

    ''' <summary>
    ''' The navigator type a form opened by this command uses; by default a FENSALIXDataGridNavigator.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property DataGridNavigatorTypeOverride As Type

    ''' <summary>
    ''' A navigator over the grid, through which a details form reads its row and moves.
    ''' </summary>
    Public Overridable Function CreateGridNavigator(ByVal Grid As ICCCDataGrid) As ICCCDataGridNavigator
        Dim Navigator As ICCCDataGridNavigator
        If DataGridNavigatorTypeOverride IsNot Nothing Then
            Navigator = CType(Activator.CreateInstance(DataGridNavigatorTypeOverride), ICCCDataGridNavigator)
        Else
            Navigator = New FENSALIXDataGridNavigator
        End If
        Navigator.Initialise(Grid)
        Return Navigator
    End Function

    ''' <summary>
    ''' The row the form edits in the given mode.
    ''' </summary>
    Protected Overridable Function GetEditableRow(ByVal FormDataMode As FormDataMode, ByVal DataGridNavigator As ICCCDataGridNavigator, ByVal DataEntryForm As ICCCDataEntryForm) As FENSALIXDataRow
        Return DataGridNavigator.GetEditableRow(FormDataMode, DataEntryForm)
    End Function

    ''' <summary>
    ''' Hands the form its navigator and row.
    ''' </summary>
    Protected Overridable Sub InitialiseForm(ByVal FormDataMode As FormDataMode, ByVal DataGrid As ICCCDataGrid, ByVal DataEntryForm As ICCCDataEntryForm)
        Dim DataGridNavigator As ICCCDataGridNavigator = CreateGridNavigator(DataGrid)
        Dim Row As FENSALIXDataRow = GetEditableRow(FormDataMode, DataGridNavigator, DataEntryForm)
        DataEntryForm.SetGridNavigator(FormDataMode, DataGridNavigator)
        DataEntryForm.InitialiseFormForDataRow(Row, FormDataMode = FormDataMode.ReadOnlyRecord)
    End Sub

End Class
