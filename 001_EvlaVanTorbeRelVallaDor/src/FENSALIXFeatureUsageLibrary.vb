' Records how often and how long each feature is used, keeping one row per date, user, type, name
' and product in a shared table, and also sends events to Countly. The shared table is loaded on
' first access and reused by every instance until the signed-in user differs from its last user;
' it is then saved and dropped, so the next access reloads it. Callers set StartTime and EndTime
' on an instance, then call a LogFeatureUsage overload. The overloads that take an enum work out
' the duration from those two times, and every overload ends in the four-argument version.
#Region "Namespaces"

Imports CountlySDK
Imports CountlySDK.CountlyCommon

#End Region

Public Class FENSALIXFeatureUsageLibrary
#Region "Private Variables"
  Private m_datStartTime As Date
  Private m_datEndTime As Date

  ''' <summary>
  ''' Shared by all instances. It is Nothing until the property below first loads it, and it is set
  ''' back to Nothing when the user changes.
  ''' </summary>
  Private Shared m_FeatureUsageDataTable As FENSALIX_FeatureUsageDataTable

#End Region

#Region "Public Functions"

  Public Shared ReadOnly Property FeatureUsageDataTable() As FENSALIX_FeatureUsageDataTable
    Get
      ' Loads the table lazily through the object factory and its table adapter, and stores it in
      ' the shared field only after loading finishes.
      If m_FeatureUsageDataTable Is Nothing Then
        Dim objFeatureUsageDataTable As FENSALIX_FeatureUsageDataTable
        objFeatureUsageDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FeatureUsageDataTable)()
        objFeatureUsageDataTable.TableAdapter.LoadMyFeatureUsageData(objFeatureUsageDataTable)
        m_FeatureUsageDataTable = objFeatureUsageDataTable
      End If
      Return m_FeatureUsageDataTable
    End Get
  End Property

  ''' <summary>
  ''' Because this goes through the property, a call made while nothing is cached first loads the
  ''' table and then saves it.
  ''' </summary>
  Public Shared Sub SaveAnyFeatureUsageData()
    FeatureUsageDataTable.TableAdapter.SaveMyFeatureUsageData(FeatureUsageDataTable)
  End Sub

  ''' <summary>
  ''' Does nothing when no table is cached or its last user name is empty. Otherwise, a different
  ''' current user (compared ignoring case) causes the old user's rows to be saved and the cache to
  ''' be cleared.
  ''' </summary>
  Public Shared Sub ResetFeatureUsageDataIfUserNameChanged()
    If m_FeatureUsageDataTable IsNot Nothing Then
      If Len(FeatureUsageDataTable.LastUserName) > 0 AndAlso Not String.Equals(FeatureUsageDataTable.LastUserName, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), StringComparison.OrdinalIgnoreCase) Then
        SaveAnyFeatureUsageData()
        m_FeatureUsageDataTable = Nothing
      End If
    End If
  End Sub
#End Region

  Public Property StartTime() As Date
    Get
      Return m_datStartTime
    End Get
    Set(ByVal value As Date)
      m_datStartTime = value
    End Set
  End Property

  Public Property EndTime() As Date
    Get
      Return m_datEndTime
    End Get
    Set(ByVal value As Date)
      m_datEndTime = value
    End Set
  End Property

  ''' <summary>
  ''' The date that rows are filed under: the date part of EndTime, or today's date when EndTime was
  ''' never set and still holds Date.MinValue.
  ''' </summary>
  Private ReadOnly Property CurrentDate() As Date
    Get
      If m_datEndTime = Date.MinValue Then Return FENSALIXDateTimeLibrary.Now.Date
      Return m_datEndTime.Date
    End Get
  End Property

  ''' <summary>
  ''' Adds to a matching row or inserts a new one. Nothing is written to the table when feature
  ''' logging is off or ShouldLogFeatureType rejects the type, though the application log line may
  ''' still be written.
  ''' </summary>
  Public Overridable Sub LogFeatureUsage(ByVal strFeatureName As String,
                                         ByVal strType As String,
                                         ByVal decDuration As Decimal,
                                         ByVal decTimeSpentOnChildForm As Decimal)
    Dim objFeatureUsageRows() As FENSALIX_FeatureUsageRow
    Dim objFeatureUsageDataViewDataSet As FENSALIXDataViewDataSet

    If FENSALIXApplicationLoggingLibrary.ShouldLogFeatureUsage Then
      Try
        ' An exception while writing the log line is swallowed, so it never stops the usage from
        ' being recorded below.
        FENSALIXApplicationLoggingLibrary.WriteApplicationLogEntry(String.Format("Message Time: {0:yyyyMMdd HH:mm:ss fff} Feature usage: Feature Name={1}, Feature Type={2}, Duration={3}", FENSALIXDateTimeLibrary.Now, strFeatureName, strType, decDuration), LogMessageType.Information)
      Catch ex As Exception

      End Try
    End If

    ' A MaxLength of zero or less leaves the name as it is. The name is cut before the prefix
    ' check below, so the lookup uses the shortened name.
    If FeatureUsageDataTable.FeatureNameColumn.MaxLength > 0 Then
      strFeatureName = FENSALIXStringLibrary.TruncateText(FeatureUsageDataTable.FeatureNameColumn.MaxLength, strFeatureName)
    End If

    If FENSALIXFeatures.EnableFeatureUsageLogging AndAlso ShouldLogFeatureType(strType) Then
      ' Runs before the table is read, so that after a user switch the old data is saved and the
      ' lookup works against a table reloaded for the current user.
      ResetFeatureUsageDataIfUserNameChanged()
      objFeatureUsageRows = Nothing

      ' For types other than Screen, a name that begins with the prefix has its first three
      ' characters removed. Screen names are kept whole.
      If Not String.Equals(strType, "Screen", StringComparison.OrdinalIgnoreCase) Then
        If strFeatureName.StartsWith("FENSALIX", StringComparison.OrdinalIgnoreCase) Then
          strFeatureName = strFeatureName.Remove(strFeatureName.IndexOf("FENSALIX", StringComparison.OrdinalIgnoreCase), 3)
        End If
      End If

      ' Find the existing row.. 
      objFeatureUsageDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(FeatureUsageDataTable)
      With objFeatureUsageDataViewDataSet
        .Columns.AddAllColumns(False, False)

        ' Matches rows for this date, current user, type and name whose source is this product or
        ' blank, so older rows without a source are still reused.
        .Filters.SetColumnFilter(FeatureUsageDataTable._DateColumn, CurrentDate)
        .Filters.StartBracketBlock()
        .Filters.AddRow(LogicAndOr.[And], FeatureUsageDataTable.UserNameColumn, FilterOperator.OperatorEquals, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), False)
        .Filters.AddRow(LogicAndOr.[And], FeatureUsageDataTable.FeatureTypeColumn, FilterOperator.OperatorEquals, strType, False)
        .Filters.AddRow(LogicAndOr.[And], FeatureUsageDataTable.FeatureNameColumn, FilterOperator.OperatorEquals, strFeatureName, False)
        .Filters.StartBracketBlock()
        .Filters.AddRow(LogicAndOr.[And], FeatureUsageDataTable.FeatureSourceColumn, FilterOperator.OperatorEquals, FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName, False)
        .Filters.AddRow(LogicAndOr.[Or], FeatureUsageDataTable.FeatureSourceColumn, FilterOperator.OperatorIsBlank, Nothing, False)
        .Filters.EndBracketBlock()
        .Filters.EndBracketBlock()
      End With

      objFeatureUsageRows = FeatureUsageDataTable.Select(objFeatureUsageDataViewDataSet)

      ' Only the first matching row is updated. Duration leaves out time spent in child forms: 120
      ' seconds with 45 spent on a child form adds 75.
      If objFeatureUsageRows.Length <> 0 Then
        With objFeatureUsageRows(0)
          .TimesAccessed += 1
          .Duration += (decDuration - decTimeSpentOnChildForm)
          ' A row found through the blank-source branch is given this product's name as its
          ' source.
          .FeatureSource = FENSALIXBlankLibrary.NoBlank(.FeatureSource, FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName)
        End With
      Else
        ' Insert a new row into the table...
        Dim objFeatureUsageRow As FENSALIX_FeatureUsageRow = CType(FeatureUsageDataTable.NewRowWithDefaults(), FENSALIX_FeatureUsageRow)
        ' A new row starts at one access with the same net duration, and it is filed under
        ' CurrentDate rather than the time of the call.
        With objFeatureUsageRow
          .FeatureName = strFeatureName
          .FeatureType = strType
          ._Date = CurrentDate
          .UserName = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
          .Duration = decDuration - decTimeSpentOnChildForm
          .TimesAccessed = 1
          .FeatureSource = FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName
        End With
        FeatureUsageDataTable.AddRow(objFeatureUsageRow)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Each known type name defers to its own feature switch. Any other string, including an unknown
  ''' or empty one, is allowed.
  ''' </summary>
  Public Overridable Function ShouldLogFeatureType(ByVal Type As String) As Boolean
    Select Case Type
      Case FeatureUsageType.Application.ToString
        Return FENSALIXFeatures.IsFeatureUsageLoggingForApplicationEnabled
      Case FeatureUsageType.Message.ToString
        Return FENSALIXFeatures.IsFeatureUsageLoggingForMessagesEnabled
      Case FeatureUsageType.Report.ToString
        Return FENSALIXFeatures.IsFeatureUsageLoggingForReportsEnabled
      Case FeatureUsageType.Screen.ToString
        Return FENSALIXFeatures.IsFeatureUsageLoggingForScreensEnabled
      Case FeatureUsageType.DataView.ToString
        Return FENSALIXFeatures.IsFeatureUsageLoggingForDataViewsEnabled
      Case FeatureUsageType.Export.ToString
        Return FENSALIXFeatures.IsFeatureUsageLoggingForExportsEnabled
      Case Else
        Return True
    End Select
  End Function

  Public Sub LogFeatureUsage(ByVal strFeatureName As String, ByVal strType As String, ByVal decDuration As Decimal)
    LogFeatureUsage(strFeatureName, strType, decDuration, 0D)
  End Sub

  ''' <summary>
  ''' The duration comes from StartTime and EndTime, so set both on this instance before calling.
  ''' </summary>
  Public Sub LogFeatureUsage(ByVal strFeatureName As String, ByVal enumType As FeatureUsageType, ByVal decTimeSpentOnChildForm As Decimal)
    LogFeatureUsage(strFeatureName, enumType.ToString, GetUsageDuration(), decTimeSpentOnChildForm)
  End Sub

  Public Sub LogFeatureUsage(ByVal strFeatureName As String, ByVal enumType As FeatureUsageType)
    LogFeatureUsage(strFeatureName, enumType.ToString, GetUsageDuration(), 0D)
  End Sub

  ''' <summary>
  ''' Gives the seconds from start to end: 10:00:00 to 10:01:30 gives 90. An end before the start
  ''' gives a negative value, and two unset times give 0.
  ''' </summary>
  Public Function GetUsageDuration(ByVal datStartTime As Date, ByVal datEndTime As Date) As Decimal
    Return CDec(DateDiff(DateInterval.Second, datStartTime, datEndTime))
  End Function

  Public Function GetUsageDuration() As Decimal
    Return GetUsageDuration(StartTime, EndTime)
  End Function

  ''' <summary>
  ''' Sends one event with a count of 1 and the StartTime-to-EndTime duration in seconds as its sum.
  ''' No event is sent when the Countly instance is Nothing, and errors are rethrown.
  ''' </summary>
  Public Overridable Sub LogFeatureUsage_ToCountly(ByVal strFeatureName As String)
    Try
      If Countly.Instance IsNot Nothing Then
        Dim ecSegm As New Segmentation()
        Dim decDuration As Decimal = GetUsageDuration()
        CountlyBase.RecordEvent(strFeatureName, 1, CDbl(decDuration), ecSegm)
      End If
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Casts the Countly instance to CountlyBase to open a session. Pair it with EndCountlySession.
  ''' </summary>
  Public Shared Sub StartCountlySession()
    CType(Countly.Instance, CountlyBase).SessionBegin()
  End Sub

  Public Shared Sub EndCountlySession()
    CType(Countly.Instance, CountlyBase).SessionEnd()
  End Sub
End Class
