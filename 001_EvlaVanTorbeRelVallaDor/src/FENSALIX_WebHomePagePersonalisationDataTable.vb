Public Class FENSALIX_WebHomePagePersonalisationDataTable
  Inherits baseFENSALIX_WebHomePagePersonalisationDataTable

  ''' <summary>
  ''' Creation should go through FENSALIXObjectFactory. The Boolean overload below lets derived
  ''' types call the base without the warning, and its value is ignored.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
  Public Sub New()
    MyBase.New()
  End Sub

  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
  End Sub

#Region "1. BuiltSelectCommandText, CustomDefaultValues"
  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  ''' <summary>
  ''' Runs after the base defaults, so these three values win: a fresh ID per row, tab 1, and
  ''' unlocked.
  ''' </summary>
  Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_WebHomePagePersonalisationRow)
    MyBase.CustomDefaultValues(Row)
    Row.WebHomePagePersonalisationID = Guid.NewGuid()
    Row.TabNumber = 1
    Row.IsLocked = False
  End Sub
#End Region

  ''' <summary>
  ''' Loads this user's rows into a new table. The first row is returned when one or more match;
  ''' zero matches give Nothing.
  ''' </summary>
  Private Shared Function FindWebPersonalisationRow(ByVal SystemUserID As Guid) As FENSALIX_WebHomePagePersonalisationRow
    Dim dtWebPartPers As FENSALIX_WebHomePagePersonalisationDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_WebHomePagePersonalisationDataTable)()
    Dim DVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtWebPartPers)
    DVDS.Columns.AddAllColumns(False, False)
    DVDS.Filters.SetColumnFilter(dtWebPartPers.SystemUserIDColumn, SystemUserID)
    dtWebPartPers.TableAdapter.Load(dtWebPartPers, DVDS)
    If dtWebPartPers.Count >= 1 Then
      Return dtWebPartPers(0)
    Else
      Return Nothing
    End If
  End Function

  Public Shared Sub SetUseClassic(ByVal SystemUserID As Guid, ByVal blnUseClassic As Boolean)
    Dim Row As FENSALIX_WebHomePagePersonalisationRow = FindWebPersonalisationRow(SystemUserID)
    If Row IsNot Nothing Then
      Row.UseClassic = blnUseClassic
    Else
      ' Nothing means no row was found. A new row is built and must be added to its table
      ' before the save below.
      Row = FENSALIXObjectFactory.CreateObject(Of FENSALIX_WebHomePagePersonalisationDataTable)().NewRowWithDefaults()
      Row.SystemUserID = SystemUserID
      Row.WebPartData = Nothing 'Don't need the WebHomePagePersonalisation for this feature.
      Row.UseClassic = blnUseClassic
      Row.Table.Rows.Add(Row)
    End If
    ' Both branches leave Row attached to its own table, so saving that table writes the update
    ' or the insert.
    Row.Table.TableAdapter.Save(Row.Table)
  End Sub

  Public Shared Function GetUseClassic(ByVal SystemUserID As Guid, ByVal blnDefaultValue As Boolean) As Boolean
    Dim Row As FENSALIX_WebHomePagePersonalisationRow = FindWebPersonalisationRow(SystemUserID)
    If Row IsNot Nothing Then
      ' A found row with no UseClassic value gives False, not blnDefaultValue. For example, a
      ' default of True with a null stored value returns False.
      Return Row.UseClassic.GetValueOrDefault()
    Else
      Return blnDefaultValue
    End If
  End Function

  Public Shared Function GetUseClassic(ByVal SystemUserID As Guid) As Boolean
    Return GetUseClassic(SystemUserID, False)
  End Function

  Public Shared Sub SetDashboardIsLocked(ByVal WebHomePagePersonalisationID As Guid, ByVal IsLocked As Boolean)
    Dim dt As FENSALIX_WebHomePagePersonalisationDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_WebHomePagePersonalisationDataTable)()
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
    dv.Columns.AddAllColumns(False, False)
    dv.Filters.SetColumnFilter(dt.WebHomePagePersonalisationIDColumn, WebHomePagePersonalisationID)
    dt.TableAdapter.Load(dt, dv)
    ' With zero or several matches, nothing is changed or saved and no error is raised.
    If dt.Count() = 1 Then
      dt.Item(0).IsLocked = IsLocked
      dt.TableAdapter.Save(dt)
    End If
  End Sub

End Class
