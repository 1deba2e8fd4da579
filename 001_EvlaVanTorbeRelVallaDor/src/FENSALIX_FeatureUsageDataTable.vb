''' <summary>
''' Holds feature-usage rows. NewRow fills in the feature name and type,
''' FENSALIXDateTimeLibrary.Today, GetCurrentUserName, a Duration of 0, a TimesAccessed of 1 and
''' ApplicationInfo_ProductName as the source. DoesChangeNeedToBeSaved is True once the time since
''' LastTimeSavedToDatabase exceeds TimeBetweenSave, which starts at one hour and is shared by every
''' instance; while LastTimeSavedToDatabase is unset it holds Date.MinValue, so the check is True.
''' DeleteOlderData first raises the command timeout factor to at least 10, then deletes rows whose
''' _Date falls before now minus the given months, so a value of 6 gives a cutoff six months back.
''' ShouldRecordAuditTrail is False, and DefaultValuesFromMetaData and SetLinkedColumns have empty
''' bodies.
''' </summary>
Public Class FENSALIX_FeatureUsageDataTable
    Inherits baseFENSALIX_FeatureUsageDataTable

#Region "FENSALIXTypedDataTableBase Implementation"

#If DEBUG Then
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
#Else
    Public Sub New()
#End If
    End Sub
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub
    Public Overloads Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub
#End Region

    Public Overloads Function NewRow(ByVal FeatureName As String, ByVal FeatureType As String) As FENSALIX_FeatureUsageRow
        Dim row As FENSALIX_FeatureUsageRow = NewRow()
        row.FeatureName = FeatureName
        row.FeatureType = FeatureType
        row._Date = FENSALIXDateTimeLibrary.Today
        row.UserName = GetCurrentUserName
        row.Duration = 0
        row.TimesAccessed = 1
        row.FeatureSource = FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName
        Return row
    End Function

    Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
        Get
            Return False
        End Get
    End Property

    Public Property LastTimeSavedToDatabase As Date
    Public Property LastUserName As String

    Public Shared Function GetLocalTimeNow() As Date
        Return FENSALIXDateTimeLibrary.Now
    End Function

    Public ReadOnly Property DoesChangeNeedToBeSaved() As Boolean
        Get
            Return GetLocalTimeNow.Subtract(LastTimeSavedToDatabase) > TimeBetweenSave
        End Get
    End Property
    Private Shared s_TimeBetweenSave As TimeSpan = New TimeSpan(1, 0, 0)
    Public Shared Property TimeBetweenSave() As TimeSpan
        Get
            Return s_TimeBetweenSave
        End Get
        Set(ByVal value As TimeSpan)
            s_TimeBetweenSave = value
        End Set
    End Property

    Public Shared Sub DeleteOlderData(ByVal LengthOfTimeInMonth As Integer, Optional UserProps As FENSALIXUserProps = Nothing)
        Dim ds As FENSALIX_FeatureUsageDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FeatureUsageDataTable)()
        ds.UserProps = UserProps
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ds)
        With dv
            .Columns.AddAllColumns(False, False)
            .Filters.SetColumnFilter(ds._DateColumn, FENSALIXDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThan)
        End With
        Dim tempCTF As Single = ds.TableAdapter.CommandTimeoutFactor
        ds.TableAdapter.CommandTimeoutFactor = Math.Max(tempCTF, 10.0F)
        ds.TableAdapter.Delete(ds, dv)
    End Sub

    Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)
    End Sub

    Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded As FENSALIXDataColumn(), LinkedColumnsNeeded As FENSALIXDataColumn())
    End Sub

End Class
