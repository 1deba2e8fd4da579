' Lets the user tick contexts for a FENSALIXContextStringPicker and writes them back to it as one
' comma-separated string. Initialise must run before the form loads: it stores the picker and
' builds a grid table of contexts, keyed on ContextName, from standard contexts, matching screens,
' the picker's available contexts, the data source's additional contexts and the already-selected
' ones. OnLoadSafe then ticks the rows that match the picker's SelectedContexts. On OK the choice
' is validated and copied back to the picker, with an empty string meaning all contexts.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

''' <summary>
''' This class defines the user interface to allow a selection of the context to be stored in/retrieved from
''' a string having the format specified in FENSALIXContextStringPicker
''' </summary>
Public Class FENSALIXContextStringPickerDialog
  Inherits CCCbaseDialogFormWithButtons

  Private m_Picker As FENSALIXContextStringPicker
  ''' <summary>
  ''' Read only inside Initialise, so it must be set before Initialise is called to have any effect.
  ''' </summary>
  Private _IncludeStandardContexts As Boolean = True
  Private _OnlyAllowUserToPickOneContext As Boolean = True

  Public Sub New()
    MyBase.New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub

  ''' <summary>
  ''' Displays the contexts defined in the picker.  If the AvailableContexts list does not include
  ''' some screens used for the data in the DataSource then those screens are included in the list, along
  ''' with their FENSALIX Screen Caption
  ''' </summary>
  Public Overridable Sub Initialise(ByVal Picker As FENSALIXContextStringPicker)
    Dim SelectedContextsString As String
    Dim AvailableContextsString As String
    Dim ContextsDatatable As DataTable
    Dim SelectedContexts As List(Of String)
    Dim standardContext As String
    Dim screen As FENSALIX_ScreenRow
    Dim alternateDataSourceScreen As FENSALIX_Screen_AlternateDataSourceRow
    Dim screenName As String
    Dim contextName As String
    Dim dataSource As FENSALIX_DataSourceRow

    m_Picker = Picker

    SelectedContextsString = Picker.SelectedContexts
    AvailableContextsString = Picker.AvailableContexts

    ContextsDatatable = New DataTable("Contexts")
    ContextsDatatable.Columns.Add("ContextCaption", GetType(String))
    ContextsDatatable.Columns.Add("ContextName", GetType(String))
    ' The primary key on ContextName lets Rows.Find look up rows by name, and it makes Rows.Add
    ' throw if the same name is added twice.
    ContextsDatatable.PrimaryKey = New DataColumn() {ContextsDatatable.Columns(1)}

    SelectedContexts = GetContextsFromString(SelectedContextsString)

    If IncludeStandardContexts Then
      For Each standardContext In GetStandardContexts()
        ContextsDatatable.Rows.Add(standardContext, standardContext)
      Next
    End If

    For Each screen In FENSALIX_ScreenDataTable.FindScreensForDataSource(m_Picker.GetDataSourceIDs)
      If ContextsDatatable.Rows.Find(screen.ScreenName) Is Nothing Then
        ContextsDatatable.Rows.Add(screen.ScreenCaption, "Screen:" & screen.ScreenName)
      End If
    Next

    For Each alternateDataSourceScreen In FENSALIX_ScreenDataTable.FindScreensForAlternateDataSource(m_Picker.GetDataSourceIDs)
      ' The "Screen:" prefix makes this key the same form as the screen rows added above and the
      ' names held in the picker's strings.
      contextName = "Screen:" & alternateDataSourceScreen.ScreenName
      If ContextsDatatable.Rows.Find(contextName) Is Nothing Then
        ContextsDatatable.Rows.Add(alternateDataSourceScreen.ScreenCaption, contextName)
      End If
    Next

    For Each screenName In GetContextsFromString(AvailableContextsString)
      If ContextsDatatable.Rows.Find(screenName) Is Nothing Then
        ' The caption is the name with "Screen:" removed. For example, "Screen:Orders" is shown as
        ' "Orders" but stored as "Screen:Orders". Replace removes every occurrence of "Screen:",
        ' not just a leading one.
        ContextsDatatable.Rows.Add(screenName.Replace("Screen:", ""), screenName)
      End If
    Next

    dataSource = FENSALIXMetaData.GetDataSourceList().FindByDataSourceID(m_Picker.DataSourceID)

    If Not dataSource Is Nothing Then
      For Each dataSourceContext As String In GetContextsFromString(dataSource.AdditionalContexts)
        If ContextsDatatable.Rows.Find(dataSourceContext) Is Nothing Then
          ContextsDatatable.Rows.Add(dataSourceContext, dataSourceContext)
        End If
      Next
    End If

    ' These rows are added last so that any saved context can still be shown and ticked, even when
    ' no other source lists it. Such rows use the name as their caption.
    For Each selectedContext As String In SelectedContexts
      If ContextsDatatable.Rows.Find(selectedContext) Is Nothing Then
        ContextsDatatable.Rows.Add(selectedContext, selectedContext)
      End If
    Next

    grdContexts.SetDataBinding(ContextsDatatable, "")

  End Sub

  Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
    Dim SelectedContexts As List(Of String)
    Dim grdRows() As GridEXRow
    Dim grdRow As GridEXRow

    MyBase.OnLoadSafe(e)
    BrivaBexStandardAppearanceLibrary.SetStandardGridProperties(grdContexts)

    ' The selection is parsed again from the picker, because only the stored picker is kept after
    ' Initialise.
    SelectedContexts = GetContextsFromString(m_Picker.SelectedContexts)

    Me.grdContexts.UnCheckAllRecords()

    grdRows = Me.grdContexts.GetDataRows

    For Each grdRow In grdRows
      ' The match is an exact, case-sensitive string comparison against the trimmed names.
      If SelectedContexts.Contains(grdRow.Cells("ContextName").Text) Then
        grdRow.CheckState = RowCheckState.Checked
      End If
    Next

    ' An empty selection leaves this option unticked, which matches the empty string that
    ' SelectedContexts returns for all contexts.
    optOnlySelectedContexts.Checked = (SelectedContexts.Count > 0)

  End Sub

  ''' <summary>
  ''' Splits on commas and trims each piece. Nothing or "" gives an empty list, and "a, b" gives "a"
  ''' and "b". Empty pieces are kept, so "a,,b" yields "a", "" and "b".
  ''' </summary>
  Public Function GetContextsFromString(ByVal ContextString As String) As List(Of String)
    Dim Contexts() As String
    Dim context As String
    Dim result As New List(Of String)

    If Not ContextString Is Nothing AndAlso ContextString.Length > 0 Then
      Contexts = ContextString.Split(CChar(","))
      For Each context In Contexts
        result.Add(context.Trim())
      Next
    End If

    Return result
  End Function

  Public Overridable Function GetStandardContexts() As String()
    Return New String() {"Importing", "BulkUpdates"}
  End Function

  Public ReadOnly Property SelectedContexts() As String
    Get
      ' The empty string stands for all contexts, and OnLoadSafe reads it back as having no
      ' specific selection.
      If optAllContexts.Checked Then
        Return ""
      Else
        Dim contexts As New List(Of String)
        Dim grdRows(-1) As GridEXRow
        Dim grdrow As GridEXRow

        grdRows = Me.grdContexts.GetCheckedRows

        For Each grdrow In grdRows
          contexts.Add(grdrow.Cells("ContextName").Text)
        Next

        ' Names are joined without spaces. For example, ticking Importing and Screen:Orders gives
        ' "Importing,Screen:Orders".
        Return String.Join(",", contexts.ToArray)
      End If
    End Get
  End Property

  Protected Overrides Sub OnOKClick()
    Dim brokenRules As FENSALIXBrokenRulesList

    ' There are two checks. Specific mode needs at least one ticked row, and when only one pick is
    ' allowed, a comma in the joined string means more than one row was ticked.
    If optOnlySelectedContexts.Checked AndAlso Len(SelectedContexts) = 0 Then
      brokenRules = New FENSALIXBrokenRulesList()
      brokenRules.Add("At least one specific context must be ticked when using the '" + optOnlySelectedContexts.Text + "' option")
      FENSALIXMessagePresentation.ShowValidationMessage(brokenRules, Me, TryCast(Me.AcceptButton, Control))
    ElseIf optOnlySelectedContexts.Checked AndAlso OnlyAllowUserToPickOneContext AndAlso _
      Me.SelectedContexts.IndexOf(",") >= 0 Then
      brokenRules = New FENSALIXBrokenRulesList()
      brokenRules.Add("Only one context may be picked", EnforcementLevel.StrictEnforcement)
      FENSALIXMessagePresentation.ShowValidationMessage(brokenRules, Me, TryCast(Me.AcceptButton, Control))
    Else
      ' The picker is updated and the base OK handler runs only when both checks pass.
      m_Picker.SelectedContexts = Me.SelectedContexts
      MyBase.OnOKClick()
    End If
  End Sub

  Private Sub optAllContexts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllContexts.CheckedChanged
    SetButtons()
    ' Clearing the ticks means that switching back to specific contexts starts with nothing
    ' selected.
    If optAllContexts.Checked Then
      Me.grdContexts.UnCheckAllRecords()
    End If
  End Sub

  Private Sub SetButtons()
    ' The grid is shown only in specific-selection mode.
    grdContexts.Visible = optOnlySelectedContexts.Checked
  End Sub

  Public Property IncludeStandardContexts() As Boolean
    Get
      Return _IncludeStandardContexts
    End Get
    Set(ByVal value As Boolean)
      _IncludeStandardContexts = value
    End Set
  End Property

  Public Property OnlyAllowUserToPickOneContext() As Boolean
    Get
      Return _OnlyAllowUserToPickOneContext
    End Get
    Set(ByVal value As Boolean)
      _OnlyAllowUserToPickOneContext = value
    End Set
  End Property
End Class
