''' <summary>
''' Data table for ad-hoc queries. It grants edit, add and delete rights without reading stored
''' permissions, and it can run lookups against a database other than the current one.
''' </summary>
Public Class CCCAdHocDataTable
    Inherits CCCDataTable


#Region "Member variables"
    Private m_DBInfo As CCCDatabaseConnectInfo
#End Region


#Region "Properties"
    ''' <summary>
    ''' The db that the lookups will be based off
    ''' </summary>
    Public Property DBInfo As CCCDatabaseConnectInfo
        Get
            Return m_DBInfo
        End Get
        Set(ByVal value As CCCDatabaseConnectInfo)
            m_DBInfo = value
        End Set
    End Property
#End Region


#Region "Constructors"
    Public Sub New()
        MyBase.New
        MyBase.TableName = "CCCAdHocDataTable"
    End Sub

    Public Sub New(ByVal TableName As String)
        MyBase.New()
        MyBase.TableName = TableName
    End Sub
#End Region


#Region "Methods"

    ''' <summary>
    ''' All three rights are granted only on the first call. Later calls leave the flags alone, so a
    ''' right changed after that first call is kept.
    ''' </summary>
    Protected Overrides Sub EnsurePermissionsLoadedForTable()
        If m_blnPermissionsSet = False Then
            m_blnDoesUserHaveEditPermission = True
            m_blnDoesUserHaveDeletePermission = True
            m_blnDoesUserHaveAddPermission = True
        End If
        m_blnPermissionsSet = True
    End Sub

    ''' <summary>
    ''' Overriden to trigger the adhoc version of this
    ''' </summary>
    Friend Overrides Function CreateLookup(ByVal Column As CCCDataColumn, ByVal Row As CCCDataRow, _
                                           ByVal ViewFromGrid As CCCDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As CCCLookup
        Return Me.CreateLookupAdHoc(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
    End Function

    ''' <summary>
    ''' Creates a lookup for this row/column cell and allows you to specify which DB
    ''' The lookup should be based off
    ''' </summary>
    Public Overridable Function CreateLookupAdHoc(ByVal Column As CCCDataColumn, ByVal Row As CCCDataRow, _
                                                  ByVal ViewFromGrid As CCCDataViewDataSet, ByVal LookupDatabaseLogicalName As String) As CCCLookup
        Return MyBase.CreateLookup(Column, Row, ViewFromGrid, LookupDatabaseLogicalName)
    End Function

    ''' <summary>
    ''' Returns the database that queries for this table will be executed against:
    ''' the DBInfo set on the table, or else the current database
    ''' </summary>
    Public Overrides Function GetDBInfoQueryWillBeExecutedUsing() As CCCDatabaseConnectInfo
        ' Falls back to the current database whenever DBInfo is Nothing, so setting DBInfo back to
        ' Nothing restores the default.
        Dim DBInfoToUse As CCCDatabaseConnectInfo = Nothing
        If Me.DBInfo IsNot Nothing Then
            DBInfoToUse = Me.DBInfo
        Else
            DBInfoToUse = CCCDatabaseConnectInfo.CurrentDBInfo
        End If
        Return DBInfoToUse
    End Function

#End Region


End Class
