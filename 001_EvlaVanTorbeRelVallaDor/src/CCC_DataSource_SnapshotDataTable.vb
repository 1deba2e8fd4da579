''' <summary>
''' Shared helpers that find or create the snapshot record for the current day, plus pass-throughs
''' to adapter maintenance calls. AddNewSnapshot first ensures the nightly snapshot entry, then
''' looks for a row whose Description is today's date text. It inserts a row only if none is found,
''' and returns the ID either way. A successful lookup also stamps and saves the matched row's
''' last-modified fields. Each method creates its own table through CCCObjectFactory and passes the
''' optional UserProps on to it.
''' </summary>
Public Class CCC_DataSource_SnapshotDataTable
    Inherits baseCCC_DataSource_SnapshotDataTable

#Region " Deprecated Constructors"
    <Obsolete("Use CCCObjectFactory to create this DataTable")> _
  Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The Boolean is unused; it gives derived types a constructor without the Obsolete attribute.
    ''' </summary>
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub
#End Region 'Deprecated Constructors

#Region "Variables"
#End Region 'Variables

#Region "Properties"
#End Region 'Properties

#Region "Methods"

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        ' Forwards the generated select text unchanged.
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

#Region "Static Methods"

#Region "Data Transfer"

#Region " DeleteSnapshot "

#End Region 'DeleteSnapshot

#Region " Drop Physical Table "

#End Region ' Drop Physical Table

#Region " Reset Datasource "

#End Region 'Reset Datasource

#Region " Trim Datasource "

#End Region 'Trim Datasource

#End Region 'Data Transfer

#Region "Used during binding"

    Public Shared Function AddNewSnapshot(Optional ByVal UserProps As CCCUserProps = Nothing) As Integer
        MakeSureNightlySnapshotIDAddedinTable(UserProps)

        ' Two-digit day, abbreviated month and four-digit year. The month name follows the current
        ' culture, so the text depends on it.
        Dim description As String = CCCDateTimeLibrary.Now.ToString("dd MMM yyyy")
        ' Besides returning the ID, a match has its last-modified fields updated and saved.
        Dim snapshotid As Integer? = FindSnapshotIDByDescription(description, UserProps)
        If snapshotid.HasValue = False Then
            Dim dt As CCC_DataSource_SnapshotDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_SnapshotDataTable)()
            dt.UserProps = UserProps

            'Store in table
            Dim dr As CCC_DataSource_SnapshotRow = DirectCast(dt.NewRowWithDefaults, CCC_DataSource_SnapshotRow)

            dr.Description = description
            dr.CreatedBy = CCCAuthenticationLibrary.GetCurrentUserName(Nothing)
            dr.CreatedDate = CCCDateTimeLibrary.Now
            dt.Rows.Add(dr)
            dt.TableAdapter.Save(dt)

            ' Read after the save. If the save leaves SnapshotID empty, GetValueOrDefault yields
            ' 0.
            snapshotid = dr.SnapshotID.GetValueOrDefault
        End If
        ' Always has a value here: either the lookup found one or the insert path assigned one.
        Return snapshotid.Value
    End Function

    Public Shared Sub DeleteRedundantSnapshots()
        Dim dt As CCC_DataSource_SnapshotDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_SnapshotDataTable)()
        ' The table exists only to reach its adapter.
        dt.TableAdapter.DeleteRedundantSnapshots()
    End Sub

    Public Shared Sub MakeSureNightlySnapshotIDAddedinTable(Optional ByVal UserProps As CCCUserProps = Nothing)
        Dim dt As CCC_DataSource_SnapshotDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_SnapshotDataTable)()
        dt.UserProps = UserProps
        ' Passes UserProps through the table, so the adapter sees the same value that was set on
        ' it.
        dt.TableAdapter.MakeSureNightlySnapshotIDAddedinTable(dt.UserProps)
    End Sub

    Public Shared Function FindSnapshotIDByDescription(ByVal Description As String, Optional ByVal UserProps As CCCUserProps = Nothing) As Integer?
        Dim dt As CCC_DataSource_SnapshotDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_SnapshotDataTable)()
        dt.UserProps = UserProps
        Dim dvl As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dt)
        With dvl
            .Columns.AddAllColumns()
            ' Filters the load to rows whose Description equals the argument exactly.
            .Filters.SetColumnFilter(dt.DescriptionColumn, Description)
        End With

        dt.TableAdapter.Load(dt, dvl)
        ' No match returns Nothing, which AddNewSnapshot treats as a signal to insert.
        If dt Is Nothing OrElse dt.Rows.Count <= 0 Then
            Return Nothing
        Else
            ' Only the first matching row is stamped, and only its ID is returned.
            dt(0).LastModifiedBy = CCCAuthenticationLibrary.GetCurrentUserName(Nothing)
            dt(0).LastModifiedDate = CCCDateTimeLibrary.Now
            ' The touch is saved with IgnoreAuditTrail set.
            dt.IgnoreAuditTrail = True
            dt.TableAdapter.Save(dt)
            Return dt(0).SnapshotID.GetValueOrDefault
        End If
    End Function

#End Region 'Used during binding

#End Region 'Static Methods

#End Region

End Class
