' Shows the effective permissions of one user or one group, spread across five grids by object
' type. A caller must call Initialise before the form loads. Initialise records whether the
' subject is a group, stores the name and sets the title. OnLoad then calls LoadPermissions
' outside design time, which loads that name's permission data set, splits the rows by object
' type, keeps only allowed rows and binds each list to its grid. Load errors are shown in a
' message instead of being thrown.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXEffectiveUserPermissions
    Inherits CCCbaseForm

    ''' <summary>
    ''' Holds the user name, and is Nothing while the form shows a group; the group name field
    ''' mirrors this.
    ''' </summary>
    Private m_strUsername As String = Nothing

    Private m_strGroupName As String = Nothing

    ''' <summary>
    ''' Decides which name LoadPermissions passes to the library and which title Initialise sets.
    ''' </summary>
    Private m_blnIsGroup As Boolean = False

    Protected ReadOnly Property Username() As String
        Get
            Return m_strUsername
        End Get
    End Property

    Protected ReadOnly Property GroupName() As String
        Get
            Return m_strGroupName
        End Get
    End Property

    Protected ReadOnly Property IsGroup() As Boolean
        Get
            Return m_blnIsGroup
        End Get
    End Property

    <Obsolete("Please now use the overload that takes an additional boolean parameter")>
    Public Sub Initialise(UserName As String)
        ' This overload always treats the name as a user name.
        Initialise(UserName, False)
    End Sub

    ''' <summary>
    ''' Exactly one of the two name fields is set and the other is cleared to Nothing. A Nothing or
    ''' empty name is stored as "", because Len(Nothing) is 0. For example, Initialise("Admins",
    ''' True) stores group "Admins", sets the user to Nothing and sets the title "Effective
    ''' Permissions for Group (Admins)".
    ''' </summary>
    Public Sub Initialise(Name As String, IsGroup As Boolean)
        If IsGroup Then

            If Len(Name) > 0 Then
                m_strGroupName = Name
            Else
                m_strGroupName = ""
            End If
            m_strUsername = Nothing
        Else
            ' Not group

            If Len(Name) > 0 Then
                m_strUsername = Name
            Else
                m_strUsername = ""
            End If
            m_strGroupName = Nothing
        End If
        m_blnIsGroup = IsGroup

        If IsGroup Then
            Me.Text = "Effective Permissions for Group (" & Me.GroupName & ")"
        Else
            Me.Text = "Effective Permissions for User (" & Me.Username & ")"
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        Try

            ' Loading is skipped when the environment library reports design time, so the designer
            ' never runs the permission queries.
            If FENSALIXEnvironmentLibrary.IsDesignTime = False Then
                LoadPermissions()
            End If
        Catch ex As Exception
            ' Any load exception is shown with this form as owner, and the form stays open with
            ' whatever grids were bound before the failure.
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, Nothing)
        End Try
    End Sub

    Protected Overridable Sub LoadPermissions()
        Dim dsPerms As FENSALIXUserPermissionsDataSet
        Dim aarrPermissionRow() As FENSALIXUserPermissionsDataSet.PermissionRow
        Dim aarrPermissionRow2() As FENSALIXUserPermissionsDataSet.PermissionRow
        Dim aarrPermissionRow3() As FENSALIXUserPermissionsDataSet.PermissionRow
        Dim aarrPermissionRow4() As FENSALIXUserPermissionsDataSet.PermissionRow
        Dim aarrPermissionRow5() As FENSALIXUserPermissionsDataSet.PermissionRow
        Dim aarrPermissionRow6() As FENSALIXUserPermissionsDataSet.PermissionRow
        Dim lstPerms As List(Of FENSALIXUserPermissionsDataSet.PermissionRow)
        Dim lstPerms2 As List(Of FENSALIXUserPermissionsDataSet.PermissionRow)
        Dim lstPerms3 As List(Of FENSALIXUserPermissionsDataSet.PermissionRow)
        Dim lstPerms4 As List(Of FENSALIXUserPermissionsDataSet.PermissionRow)
        Dim lstPerms6 As List(Of FENSALIXUserPermissionsDataSet.PermissionRow)

        ' The cache is cleared here and again in Finally, so this view does not read stale cached
        ' permissions and does not leave its own behind, even when loading fails.
        FENSALIXPermissionsLibrary.ResetPermissionCache()

        Try

            If Me.IsGroup = True Then
                dsPerms = FENSALIXPermissionsLibrary.GetInstance().LoadGroupPermissions(m_strGroupName)
            Else
                dsPerms = FENSALIXPermissionsLibrary.GetInstance().LoadUserPermissions(m_strUsername)
            End If

            ' Each Select builds a filter from the ObjectType column's name and the enum member's
            ' name, like "[column] = 'DataSource'". The loop then keeps only rows whose IsAllowed
            ' is true, so denied permissions never appear in any grid.
            aarrPermissionRow = dsPerms.Permission.Select(String.Format("[{0}] = '{1}'", dsPerms.Permission.ObjectTypeColumn.ColumnName, PermissionObjectType.DataSource.ToString))
            lstPerms = New List(Of FENSALIXUserPermissionsDataSet.PermissionRow)
            For Each dr As FENSALIXUserPermissionsDataSet.PermissionRow In aarrPermissionRow
                If dr.IsAllowed Then
                    lstPerms.Add(dr)
                End If
            Next

            aarrPermissionRow2 = dsPerms.Permission.Select(String.Format("[{0}] = '{1}'", dsPerms.Permission.ObjectTypeColumn.ColumnName, PermissionObjectType.Screen.ToString()))
            lstPerms2 = New List(Of FENSALIXUserPermissionsDataSet.PermissionRow)
            For Each dr As FENSALIXUserPermissionsDataSet.PermissionRow In aarrPermissionRow2
                If dr.IsAllowed Then
                    lstPerms2.Add(dr)
                End If
            Next

            aarrPermissionRow3 = dsPerms.Permission.Select(String.Format("[{0}] = '{1}'", dsPerms.Permission.ObjectTypeColumn.ColumnName, PermissionObjectType.Report.ToString()))
            ' Message rows are gathered here but added to lstPerms3 together with Report rows, so
            ' both types appear in the Reports grid.
            aarrPermissionRow5 = dsPerms.Permission.Select(String.Format("[{0}] = '{1}'", dsPerms.Permission.ObjectTypeColumn.ColumnName, PermissionObjectType.Message.ToString()))
            lstPerms3 = New List(Of FENSALIXUserPermissionsDataSet.PermissionRow)
            For Each dr As FENSALIXUserPermissionsDataSet.PermissionRow In aarrPermissionRow3
                If dr.IsAllowed Then
                    lstPerms3.Add(dr)
                End If
            Next
            For Each dr As FENSALIXUserPermissionsDataSet.PermissionRow In aarrPermissionRow5
                If dr.IsAllowed Then
                    lstPerms3.Add(dr)
                End If
            Next

            aarrPermissionRow4 = dsPerms.Permission.Select(String.Format("[{0}] = '{1}'", dsPerms.Permission.ObjectTypeColumn.ColumnName, PermissionObjectType.DataSourceColumn.ToString()))
            lstPerms4 = New List(Of FENSALIXUserPermissionsDataSet.PermissionRow)
            For Each dr As FENSALIXUserPermissionsDataSet.PermissionRow In aarrPermissionRow4
                If dr.IsAllowed Then
                    lstPerms4.Add(dr)
                End If
            Next

            ' Catches every object type not handled above. String.Format writes each enum by its
            ' member name, so any row of another type lands in the Other grid.
            aarrPermissionRow6 = dsPerms.Permission.Select(String.Format("[{0}] NOT IN ('{1}','{2}','{3}','{4}','{5}')", dsPerms.Permission.ObjectTypeColumn.ColumnName, PermissionObjectType.Screen, PermissionObjectType.Report, PermissionObjectType.Message, PermissionObjectType.DataSource, PermissionObjectType.DataSourceColumn))
            lstPerms6 = New List(Of FENSALIXUserPermissionsDataSet.PermissionRow)
            For Each dr As FENSALIXUserPermissionsDataSet.PermissionRow In aarrPermissionRow6
                If dr.IsAllowed Then
                    lstPerms6.Add(dr)
                End If
            Next

            ' Set the grid to the list of permissions

            FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(Me.grdScreens, lstPerms2, "")
            ' Each grid is bound to a new list of rows from this load; the empty last argument is
            ' passed the same way for all five grids.
            FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(Me.grdReports, lstPerms3, "")
            FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(Me.grdDataSources, lstPerms, "")
            FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(Me.grdFieldPermissions, lstPerms4, "")
            FENSALIXJanusGridExLibrary.SetDataBindingKeepRowPosition(Me.grdOther, lstPerms6, "")

            ' Only the Screens grid is styled on load; the Reports and Data Sources grids are
            ' styled when the tab changes.
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(grdScreens)
        Finally

            ' This runs whether or not loading succeeded.
            FENSALIXPermissionsLibrary.ResetPermissionCache()

        End Try
    End Sub

    ''' <summary>
    ''' Fires before every tab change and reapplies the standard appearance to the two grids that
    ''' the load left unstyled. It never cancels the change.
    ''' </summary>
    Private Sub UiTab1_ChangingSelectedTab(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.Tab.TabCancelEventArgs) Handles UiTab1.ChangingSelectedTab
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(grdReports)
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(grdDataSources)
    End Sub

End Class
