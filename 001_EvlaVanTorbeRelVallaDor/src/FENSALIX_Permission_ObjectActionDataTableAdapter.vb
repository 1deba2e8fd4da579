Option Strict On
Option Explicit On
Imports FENSALIXDataAccess = EvlaVan.TorbeRel.VallaDor.DataAccess
''' <summary>
''' Keeps the Open and Edit permission actions for reports and messages in step with the rows in
''' _FENSALIX_Report.
''' </summary>
Public Class FENSALIX_Permission_ObjectActionDataTableAdapter
        Inherits DataAccess.FENSALIXDataTableAdapter
#Region " Permission Actions "
        '''<summary>Deletes the permission actions associated with all reports</summary>
        Public Sub DeleteOldReportActions()
            Dim Command As New FENSALIXDataAccess.FENSALIXDataCommandParameters("", FENSALIXDataAccess.CommandType.Text, "_FENSALIX_Permission_ObjectAction", Nothing)
            Command.CommandText = GetDeleteOldReportActionsCommandText()
            DataCommandLibrary.CommandExecute(Command)
            ' The batch deletes from both permission tables, so both caches are invalidated.
            ' Otherwise cached group grants would still point at removed actions.
            FENSALIXDataCache.InvalidateCacheForDataSource(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupObjectActionDataTable)(Me), True)
            FENSALIXDataCache.InvalidateCacheForDataSource(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_ObjectActionDataTable)(Me), True)
        End Sub

        '''<summary>Ensures that report actions are present</summary>
        Public Sub EnsureReportActionsArePresent()
            '' Permission actions (Open) for the running report
            Dim strCommandTextOpen As String = "INSERT INTO [_FENSALIX_Permission_ObjectAction] " & _
            "([ObjectName],[ObjectType],[ActionName],[DataSourceID],[ScreenID])" & vbNewLine & _
            "SELECT R.[ReportName], CASE R.[IsMessage] WHEN 1 THEN 'Message' ELSE 'Report' END AS [ObjectType], 'Open' AS [ActionName], '00000000-0000-0000-0000-000000000000' AS [DataSourceID], '00000000-0000-0000-0000-000000000000' AS [ScreenID] " & vbNewLine & _
            "FROM dbo._FENSALIX_Report R " & vbNewLine & _
            "WHERE NOT EXISTS(SELECT * FROM _FENSALIX_Permission_ObjectAction POA WHERE POA.ObjectType IN ('Report','Message') AND POA.ActionName='Open' AND R.ReportName = POA.ObjectName)"
            ' NOT EXISTS makes this insert repeatable: a second run adds nothing. IsMessage = 1
            ' gives ObjectType 'Message', and any other value gives 'Report'.
            Dim CommandRptOpen As New FENSALIXDataAccess.FENSALIXDataCommandParameters(strCommandTextOpen, FENSALIXDataAccess.CommandType.Text, "_FENSALIX_Permission_ObjectAction", Nothing)
            DataCommandLibrary.CommandExecute(CommandRptOpen)

            '' Permission actions (Edit) for the running report
            Dim strCommandTextEdit As String = "INSERT INTO [_FENSALIX_Permission_ObjectAction] " & _
            "([ObjectName],[ObjectType],[ActionName],[DataSourceID],[ScreenID])" & vbNewLine & _
            "SELECT R.[ReportName], CASE R.[IsMessage] WHEN 1 THEN 'Message' ELSE 'Report' END AS [ObjectType], 'Edit' AS [ActionName], '00000000-0000-0000-0000-000000000000' AS [DataSourceID], '00000000-0000-0000-0000-000000000000' AS [ScreenID] " & vbNewLine & _
            "FROM dbo._FENSALIX_Report R " & vbNewLine & _
            "WHERE NOT EXISTS(SELECT * FROM _FENSALIX_Permission_ObjectAction POA WHERE POA.ObjectType IN ('Report','Message') AND POA.ActionName='Edit' AND R.ReportName = POA.ObjectName)" & vbNewLine & _
            "AND R.IsFixed = 0" 'Do not insert the edit permissions for fixed reports. If a report is Fixed, and it exists in the database, but doesn't have the Edit permission in the database, that generally means that the report was imported into another app, and the permission was deleted. So, we don't need to add it, and we don't need to warn.
            Dim CommandRptEdit As New FENSALIXDataAccess.FENSALIXDataCommandParameters(strCommandTextEdit, FENSALIXDataAccess.CommandType.Text, "_FENSALIX_Permission_ObjectAction", Nothing)
            DataCommandLibrary.CommandExecute(CommandRptEdit)

            'Remove Edit actions from Fixed Reports
            Dim strCommandTextRemoveEditFromFixed As String = "DELETE [dbo].[_FENSALIX_Permission_GroupObjectAction] " & vbNewLine & _
            "FROM  " & vbNewLine & _
            "[dbo].[_FENSALIX_Permission_GroupObjectAction] PGOA" & vbNewLine & _
            "INNER JOIN _FENSALIX_Permission_ObjectAction POA " & vbNewLine & _
            " ON PGOA.PermissionObjectActionID = POA.PermissionObjectActionID " & vbNewLine & _
            "INNER JOIN dbo._FENSALIX_Report R  " & vbNewLine & _
            " ON POA.ObjectType IN ('Report','Message') AND POA.ActionName='Edit' AND R.ReportName = POA.ObjectName " & vbNewLine & _
            "WHERE R.IsFixed=1 " & vbNewLine & vbNewLine & _
            "DELETE _FENSALIX_Permission_ObjectAction " & vbNewLine & _
            "FROM " & vbNewLine & _
            "_FENSALIX_Permission_ObjectAction POA " & vbNewLine & _
            "INNER JOIN dbo._FENSALIX_Report R  " & vbNewLine & _
            " ON POA.ObjectType IN ('Report','Message') AND POA.ActionName='Edit' AND R.ReportName = POA.ObjectName " & vbNewLine & _
            "WHERE R.IsFixed=1"
            ' Group grants are deleted first because that statement finds them by joining to the
            ' Edit actions. Deleting the actions first would leave the join empty and the grants
            ' orphaned. The Edit insert above already skips fixed reports, so this only clears
            ' Edit actions that existed before this call.
            Dim CommandRptRemoveEdit As New FENSALIXDataAccess.FENSALIXDataCommandParameters(strCommandTextRemoveEditFromFixed, FENSALIXDataAccess.CommandType.Text, "_FENSALIX_Permission_ObjectAction", Nothing)
            DataCommandLibrary.CommandExecute(CommandRptRemoveEdit)

            ' Invalidated after all three statements so later reads see both the added and the
            ' removed actions.
            FENSALIXDataCache.InvalidateCacheForDataSource(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_ObjectActionDataTable)(Me), True)
        End Sub

        ' =========================================================================== '
        Public Shared Function GetDeleteOldReportActionsCommandText() As String
            ' An action is old when it is Open or Edit for a report or message whose name matches
            ' no ReportName. Renaming a report therefore drops its actions and group grants on the
            ' next call.
            Dim strOldReportsWhereClause As String = "WHERE PermissionObjectActionID IN (SELECT PermissionObjectActionID " & _
            " FROM dbo._FENSALIX_Permission_ObjectAction POA " & _
            " WHERE ObjectType IN ('Report','Message') AND POA.ActionName IN ('Open','Edit') " & _
            " AND NOT EXISTS (SELECT * FROM _FENSALIX_Report R WHERE POA.ObjectName = R.ReportName) )"

            Dim strDeleteRecentGroupUserActionStatement As String = "DELETE FROM dbo._FENSALIX_Permission_GroupObjectAction " & strOldReportsWhereClause
            Dim strDeleteRecentObjectActionStatement As String = "DELETE FROM dbo._FENSALIX_Permission_ObjectAction " & strOldReportsWhereClause
            ' The group delete must come first because its subquery reads the action rows that the
            ' second statement removes. Both statements are sent as one command text, ended by ";" as
            ' MySQL needs.
            Return strDeleteRecentGroupUserActionStatement & ";" & vbNewLine & strDeleteRecentObjectActionStatement
        End Function

#End Region
    End Class
