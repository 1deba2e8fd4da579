' Provides shared helpers that read and update per-service pause and max-rate flags, and that
' build user-facing status messages. Each lookup follows the same path: it creates a new table
' through FENSALIXObjectFactory, builds a view with all columns, filters the ServicePausedID
' column by the ServiceType value, loads, and acts only when exactly one row comes back. The
' message builders call the per-type readers once for each type, so each type passed costs one
' separate load.
Imports EvlaVan.TorbeRel.VallaDor.ApplicationHost
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Public Class FENSALIX_ServicePausedDataTable
  Inherits baseFENSALIX_ServicePausedDataTable

  ''' <summary>
  ''' Use FENSALIXObjectFactory to create this table. The shared helpers below always do.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' This constructor lets subclasses build the table without the Obsolete warning, and the Boolean
  ''' parameter is ignored. Both constructors implicitly run the base constructor, which builds the
  ''' columns.
  ''' </summary>
  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  Public Shared Sub UpdateMaxRateExceeded(type As ServiceType, IsMaxRateExceeded As Boolean)
    ' Any other service type, such as TasksAndScripts, fails this check before any data is loaded.
    FENSALIXCheck.CheckCondition((type = ServiceType.Email OrElse
                             type = ServiceType.SMS OrElse
                             type = ServiceType.Envelope OrElse
                             type = ServiceType.TeamsMessage), "Only Email, Envelope, SMS and Teams messages support the max rate feature")
    ' A new table on every call means nothing is cached between calls, so each helper reads the
    ' current stored state.
    Dim dt As FENSALIX_ServicePausedDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ServicePausedDataTable)
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
    dv.Columns.AddAllColumns(False, False)
    ' The enum value itself is the row key. A row's ServicePausedID integer must therefore equal
    ' the ServiceType value it describes.
    dv.Filters.SetColumnFilter(dt.ServicePausedIDColumn, type)
    dt.TableAdapter.Load(dt, dv)
    ' Zero or several matching rows give only a developer warning, and nothing is saved.
    If dt.Count = 1 Then
      dt(0).MaxRateExceeded = IsMaxRateExceeded
      dt.TableAdapter.Save(dt)
    Else
      FENSALIXCheck.DeveloperWarning($"The '_FENSALIX_ServicePaused' DataTable does not have an entry for the service '{type.ToString}'")
    End If
  End Sub

  ''' <summary>
  ''' Unlike UpdateMaxRateExceeded, this method accepts every service type.
  ''' </summary>
  Public Shared Sub UpdatePausedStatus(type As ServiceType, IsPaused As Boolean)
    Dim dt As FENSALIX_ServicePausedDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ServicePausedDataTable)
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
    dv.Columns.AddAllColumns(False, False)
    dv.Filters.SetColumnFilter(dt.ServicePausedIDColumn, type)
    dt.TableAdapter.Load(dt, dv)
    If dt.Count = 1 Then
      dt(0).TaskPaused = IsPaused
      dt.TableAdapter.Save(dt)
    Else
      FENSALIXCheck.DeveloperWarning($"The '_FENSALIX_ServicePaused' DataTable does not have an entry for the service '{type.ToString}'")
    End If
  End Sub


  ''' <summary>
  ''' The returned row belongs to a new, detached instance of the table. It returns Nothing when the
  ''' filter matches zero rows or more than one.
  ''' </summary>
  Public Shared Function FindByServiceType(Type As ServiceType) As FENSALIX_ServicePausedRow
    Dim dt As FENSALIX_ServicePausedDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ServicePausedDataTable)
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
    dv.Columns.AddAllColumns(False, False)
    dv.Filters.SetColumnFilter(dt.ServicePausedIDColumn, Type)
    dt.TableAdapter.Load(dt, dv)
    If dt.Count = 1 Then
      Return dt(0)
    Else
      Return Nothing
    End If
  End Function

  Public Shared Function GetTaskPausedByServiceType(Type As ServiceType) As Boolean
    Dim row As FENSALIX_ServicePausedRow = FindByServiceType(Type)
    ' A missing row and a null TaskPaused both read as not paused.
    If row IsNot Nothing Then Return row.TaskPaused.GetValueOrDefault(False) Else Return False
  End Function

  Public Shared Function GetMaxRateExceededByServiceType(Type As ServiceType) As Boolean
    ' Unsupported types return False at once, without querying the store.
    If Type <> ServiceType.Email AndAlso
       Type <> ServiceType.SMS AndAlso
       Type <> ServiceType.Envelope AndAlso
       Type <> ServiceType.TeamsMessage Then Return False
    Dim row As FENSALIX_ServicePausedRow = FindByServiceType(Type)
    If row IsNot Nothing Then Return row.MaxRateExceeded.GetValueOrDefault(False) Else Return False
  End Function

  ''' <summary>
  ''' Any type not listed gives an empty string, which would then appear blank in the messages built
  ''' below.
  ''' </summary>
  Private Shared Function GetServiceTypeDescription(Type As ServiceType) As String
    Select Case Type
      Case ServiceType.Email : Return "Email"
      Case ServiceType.SMS : Return "SMS"
      Case ServiceType.Envelope : Return "Envelope"
      Case ServiceType.TeamsMessage : Return "TeamsMessage"
      Case ServiceType.TasksAndScripts : Return "Task/script"
    End Select
    Return ""
  End Function

  ''' <summary>
  ''' For example, if Email and SMS are both paused, the result is "The following services are
  ''' paused: Email, SMS". If only SMS is paused, it is "SMS service is paused". If none is paused,
  ''' or no types are passed, it is "".
  ''' </summary>
  Public Shared Function GetPausedServicesText(ParamArray ServiceTypes() As ServiceType) As String
    If ServiceTypes Is Nothing OrElse ServiceTypes.Length = 0 Then Return ""
    Dim list = New List(Of ServiceType)
    For Each currentType As ServiceType In ServiceTypes
      If GetTaskPausedByServiceType(currentType) Then list.Add(currentType)
    Next
    If list.Count = 0 Then Return ""
    If list.Count = 1 Then Return $"{GetServiceTypeDescription(list(0))} service is paused"
    Dim result As New System.Text.StringBuilder
    For Each currentType As ServiceType In list
      If result.Length > 0 Then result.Append(", ")
      result.Append(GetServiceTypeDescription(currentType))
    Next
    result.Insert(0, "The following services are paused: ")
    Return result.ToString
  End Function

  ''' <summary>
  ''' This follows the same shape as GetPausedServicesText, but it tests MaxRateExceeded, so types
  ''' without max-rate support never appear in the result.
  ''' </summary>
  Public Shared Function GetMaxRateExceededServicesText(ParamArray ServiceTypes() As ServiceType) As String
    If ServiceTypes Is Nothing OrElse ServiceTypes.Length = 0 Then Return ""
    Dim list = New List(Of ServiceType)
    For Each currentType As ServiceType In ServiceTypes
      If GetMaxRateExceededByServiceType(currentType) Then list.Add(currentType)
    Next
    If list.Count = 0 Then Return ""
    If list.Count = 1 Then Return $"{GetServiceTypeDescription(list(0))} service is not currently sending messages as it has exceeded the maximum message rate. Message sending will resume once the rate of message sending is no longer above this maximum threshold"
    Dim result As New System.Text.StringBuilder
    For Each currentType As ServiceType In list
      If result.Length > 0 Then result.Append(", ")
      result.Append(GetServiceTypeDescription(currentType))
    Next
    result.Insert(0, "The following services are not currently sending messages as they have exceeded the maximum message rate. Message sending will resume once the rate of message sending is no longer above this maximum threshold: ")
    Return result.ToString
  End Function

  ''' <summary>
  ''' This overload checks only TasksAndScripts, so it returns either "Task/script service is
  ''' paused" or "".
  ''' </summary>
  Public Shared Function GetPausedServicesText() As String
    Return GetPausedServicesText(ServiceType.TasksAndScripts)
  End Function
End Class
