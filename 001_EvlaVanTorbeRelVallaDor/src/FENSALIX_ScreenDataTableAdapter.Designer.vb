Imports System.Data
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_ScreenDataTableAdapter
    Inherits FENSALIXDataTableAdapter

    ''' <summary>
    ''' Load this table with data added to _FENSALIX_HelpTopicContext table so ontext can be assigned to screens
    ''' </summary>
    Public Sub LoadIncludingHelpTopicContext(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet)

        Me.Load(data, dataView)

        Dim FENSALIX_Screen As FENSALIX_ScreenDataTable = CType(data, FENSALIX_ScreenDataTable)
        Dim Context As New FENSALIXAdHocDataTable
        Context.UserProps = data.UserProps

        Context.TableAdapter.LoadFromCommandText(Context, "SELECT ContextName FROM [dbo].[_FENSALIX_HelpTopicContext] GROUP BY ContextName")
        For Each Row As DataRow In Context.Select
            Dim ContextName As String = CType(Row.Item("ContextName"), String)
            If FENSALIX_Screen.Select.Where(Function(r) r.ScreenName = ContextName).Count = 0 Then
                Dim NewRow As FENSALIX_ScreenRow = FENSALIX_Screen.NewRow
                NewRow.ScreenName = ContextName
                NewRow.ScreenCaption = ContextName
                NewRow.Screen = ContextName
                FENSALIX_Screen.Rows.Add(NewRow)
            End If
        Next
        FENSALIX_Screen.AcceptChanges()

        FENSALIX_Screen.HasLoadedData = True
        FENSALIX_Screen.AllowReloadData = False

    End Sub

End Class
