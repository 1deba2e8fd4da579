' Adds a new-row default to the application action table, plus shared lookups that load one action
' by ID under the given user properties. GetApplicationActionRow does the load and fails through
' FENSALIXCheck when nothing comes back. The two name helpers each call it, so each runs its own
' load.
Imports System.Data.SqlClient

Public Class FENSALIX_Task_ApplicationActionDataTable
    Inherits baseFENSALIX_Task_ApplicationActionDataTable


    <ObsoleteAttribute("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New() 'This Sub New Overload is used for the .NardColumnDefinitions.xml file.
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)

        MyBase.JustBuiltSelectCommandText(CommandText)


    End Sub
    ''' <summary>
    ''' Sets IsCAF to False on the row it is given, so rows that receive defaults start with it
    ''' False.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(row As FENSALIX_Task_ApplicationActionRow)
        row.IsCAF = False
    End Sub


    Public Shared Function GetApplicationActionTypeName(ApplicationActionID As Guid, UserProps As FENSALIXUserProps) As String

        Return FENSALIX_Task_ApplicationActionDataTable.GetApplicationActionRow(ApplicationActionID, UserProps).ActionTypeName


    End Function

    Public Shared Function GetApplicationActionPanelTypeName(ApplicationActionID As Guid, UserProps As FENSALIXUserProps) As String

        Return FENSALIX_Task_ApplicationActionDataTable.GetApplicationActionRow(ApplicationActionID, UserProps).ConfigurationPanelTypeName


    End Function
    Public Shared Function GetApplicationActionRow(ApplicationActionID As Guid, UserProps As FENSALIXUserProps) As FENSALIX_Task_ApplicationActionRow

        Dim dt As FENSALIX_Task_ApplicationActionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Task_ApplicationActionDataTable)
        ' UserProps is set on the table before the view is built and the load runs.
        dt.UserProps = UserProps

        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)
        With dv
            .Columns.AddAllColumns(False, False)
            .Filters.SetColumnFilter(dt.ApplicationActionIDColumn, ApplicationActionID)

        End With
        dt.TableAdapter.Load(dt, dv)

        ' An unknown ID fails here with this message rather than with an index error at dt(0).
        FENSALIXCheck.CheckCondition((dt.Rows.Count > 0), "Cannot find the row in the table FENSALIX_Task_ApplicationAction.")

        ' Returns the first loaded row; if several rows matched, the rest are ignored.
        Return dt(0)

    End Function
End Class
