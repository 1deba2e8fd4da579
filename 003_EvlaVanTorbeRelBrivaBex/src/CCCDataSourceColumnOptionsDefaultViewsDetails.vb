Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Edits one default view of a data source: which view is the default, for which user and
''' screen context, and whether it is the shared default. A new row takes the data source and
''' screen context the form was initialised with.
''' </summary>
Public Class CCCDataSourceColumnOptionsDefaultViewsDetails
    Inherits CCCbaseDetailsForm(Of FENSALIX_DataView_DefaultViewRow, FENSALIXDataSet)

    Private m_DataSourceID As Guid
    Private m_ContextName As String

    Public Sub Initialise(ByVal DataSourceID As Guid, ByVal ContextName As String)
        m_DataSourceID = DataSourceID
        m_ContextName = ContextName
    End Sub

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As FENSALIX_DataView_DefaultViewRow, ByVal MakeFieldsReadOnly As Boolean)
        If Row.RowState = DataRowState.Added OrElse Row.RowState = DataRowState.Detached Then
            Row.DataSourceID = m_DataSourceID
            If Len(Row.ViewContext) = 0 Then Row.ViewContext = m_ContextName
        End If
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
    End Sub

End Class
