' Customises an attachment DataTable. Its public constructor warns callers towards
' CCCObjectFactory, and Clone carries across the OnlyLoadRowsUserHasPermissionsFor flag. New rows
' default IsConfidential to False, while the metadata-default and linked-column hooks do nothing.
' Shared helpers build a factory table and a data view, filter on a column and call
' TableAdapter.Load, then read or rename the single matching attachment. AddFilterForDataRows
' builds a filter that matches the attachments of a main row and of its related rows by data
' source ID and primary key. DeleteForRelatedData removes attachments of deleted rows when a
' process-wide tri-state setting allows it.
Option Infer On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess


Public Class CCC_RecordAttachmentDataTable
    Inherits baseCCC_RecordAttachmentDataTable

    ''' <summary>
    ''' Set through the property and copied by Clone; nothing else in this class reads it.
    ''' </summary>
    Private m_OnlyLoadRowsUserHasPermissionsFor As Boolean = False

    'Throws an error if any code tries to use this constructor directly.
    'If you are seeing this error, the problem is that you are using
    'New CCC_RecordAttachmentDataTable(...).
    'It is safer to use the comand: CCCObjectFactory.CreateObject(Of  CCC_RecordAttachmentDataTable).
    'If you really want to use the New command, you can use the alternate constructor
    'New CCC_RecordAttachmentDataTable(True)  to negate this constructor
    <Obsolete("Use CCCObjectFactory to create this DataTable")> _
    Public Sub New()

    End Sub

    'Creates an instance of the DataTable
    'without getting the Obsolete warning
    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)

    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)

        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    Public Property OnlyLoadRowsUserHasPermissionsFor() As Boolean
        Get
            Return m_OnlyLoadRowsUserHasPermissionsFor
        End Get
        Set(ByVal value As Boolean)
            m_OnlyLoadRowsUserHasPermissionsFor = value
        End Set
    End Property

    ''' <summary>
    ''' The base Clone builds the new table, but it cannot know this class's private field, so the
    ''' flag is copied by hand; otherwise the clone would start with False.
    ''' </summary>
    Public Overrides Function Clone() As System.Data.DataTable
        Dim dtClone As CCC_RecordAttachmentDataTable = CType(MyBase.Clone(), CCC_RecordAttachmentDataTable)
        dtClone.OnlyLoadRowsUserHasPermissionsFor = Me.OnlyLoadRowsUserHasPermissionsFor

        Return dtClone
    End Function

    Public Overrides Sub CustomDefaultValues(ByVal Row As CCC_RecordAttachmentRow)
        Row.IsConfidential = False
    End Sub

    ''' <summary>
    ''' Returns the FileID only when exactly one attachment matches; both no match and several
    ''' matches give Nothing.
    ''' </summary>
    Public Shared Function FindFileIDFromAttachmentID(ByVal AttachmentID As Guid) As System.Nullable(Of Guid)

        Dim dt = CCCObjectFactory.CreateObject(Of CCC_RecordAttachmentDataTable)()
        Dim v = CCCDataViewDataSet.CreateDataView(dt)
        v.Columns.AddAllColumns(False, False)

        v.Filters.SetColumnFilter(dt.AttachmentIDColumn, AttachmentID)

        dt.TableAdapter.Load(dt, v)

        FindFileIDFromAttachmentID = Nothing
        If dt.Count = 1 Then
            FindFileIDFromAttachmentID = dt.Item(0).FileID
        End If

    End Function

    ''' <summary>
    ''' Without related rows, it sets two column filters for the main row's data source ID and first
    ''' primary-key column. With related rows, it builds (DS=main AND PK=main) OR (DS=r1 AND PK=r1)
    ''' OR ... and skips any Nothing entries. Only PrimaryKey(0) is compared, so for composite keys
    ''' only the first key column is matched.
    ''' </summary>
    Public Sub AddFilterForDataRows(ByVal v As FENSALIXDataViewDataSet, ByVal MainDataRow As CCCDataRow, ByVal RelatedRows() As CCCDataRow)
        If RelatedRows Is Nothing OrElse RelatedRows.Length = 0 Then
            v.Filters.SetColumnFilter(DataSourceIDColumn, MainDataRow.Table.DataSourceID)
            If MainDataRow IsNot Nothing Then
                v.Filters.SetColumnFilter(RowPrimaryKeyValueColumn, MainDataRow.Item(MainDataRow.Table.PrimaryKey(0)))
            End If
        Else
            v.Filters.StartBracketBlock()
            v.Filters.AddRow(LogicAndOr.And, DataSourceIDColumn, FilterOperator.OperatorEquals, MainDataRow.Table.DataSourceID, False)
            If MainDataRow IsNot Nothing Then
                v.Filters.AddRow(LogicAndOr.And, RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, MainDataRow.Item(MainDataRow.Table.PrimaryKey(0)), False)
            End If
            v.Filters.EndBracketBlock()

            For Each row In RelatedRows
                If row IsNot Nothing Then
                    v.Filters.StartBracketBlock()
                    ' Related rows take their data source ID from DataSourceDefinitionRow, with
                    ' GetValueOrDefault turning a missing ID into an empty Guid.
                    v.Filters.AddRow(LogicAndOr.Or, DataSourceIDColumn, FilterOperator.OperatorEquals, row.Table.DataSourceDefinitionRow.DataSourceID.GetValueOrDefault(), False)
                    v.Filters.AddRow(LogicAndOr.And, RowPrimaryKeyValueColumn, FilterOperator.OperatorEquals, row.Item(row.Table.PrimaryKey(0)), False)
                    v.Filters.EndBracketBlock()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Left as a no-op, so metadata defaults are not applied; CustomDefaultValues is the only place
    ''' new rows get a default.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
        Return
    End Sub

    'Use this section to set default values that need read only column data from the parent or dependancies as example
    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As CCCDataColumn, ByVal LinkedColumnsNeeded() As CCCDataColumn)
        Return
    End Sub


    ''' <summary>
    ''' Shared across all instances; Auto defers the decision to
    ''' CCCFeatures.DeletedRelatedDataByDefault.
    ''' </summary>
    Private Shared m_blnEnableDeleteForRelatedData As AutoBoolean = AutoBoolean.Auto
    Public Shared Property EnableDeleteForRelatedData() As AutoBoolean
        Get
            Return m_blnEnableDeleteForRelatedData
        End Get
        Set(ByVal value As AutoBoolean)
            m_blnEnableDeleteForRelatedData = value
        End Set
    End Property

    Private Shared Function ShouldDeleteRelatedData() As Boolean
        Select Case m_blnEnableDeleteForRelatedData
            Case AutoBoolean.True
                Return True
            Case AutoBoolean.False
                Return False
            Case Else
                Return CCCFeatures.DeletedRelatedDataByDefault
        End Select
    End Function

    ''' <summary>
    ''' Does nothing unless ShouldDeleteRelatedData returns True. The work goes through the
    ''' overridable Core method, so a factory-created subtype can change how it is done.
    ''' </summary>
    Public Shared Sub DeleteForRelatedData(ByVal rows() As DataRow)
        If ShouldDeleteRelatedData() Then
            Dim dtAttachments = CCCObjectFactory.CreateObject(Of CCC_RecordAttachmentDataTable)()
            dtAttachments.DeleteForRelatedDataCore(rows)
        End If
    End Sub
    Protected Overridable Sub DeleteForRelatedDataCore(ByVal rows() As DataRow)
        Dim dtAttachments = CCCObjectFactory.CreateObject(Of CCC_RecordAttachmentDataTable)(Me)
        ' Matches attachments to the given rows through the RowPrimaryKeyValue and DataSourceID
        ' columns.
        CCCRelatedDataLibrary.DeleteRelatedData(rows, dtAttachments, dtAttachments.RowPrimaryKeyValueColumn, dtAttachments.DataSourceIDColumn, False)
    End Sub

    Public Shared Sub RenameAttachment(ByVal uidAttachmentID As Guid, ByVal strNewName As String)

        ' Trim and Len together reject Nothing, empty and whitespace-only names.
        If Len(Trim(strNewName)) = 0 Then
            Throw New CCCBusinessException("No name entered")
        End If

        Dim tblAttachment = CCCObjectFactory.CreateObject(Of CCC_RecordAttachmentDataTable)()
        Dim v = CCCDataViewDataSet.CreateDataView(tblAttachment)
        v.Filters.SetColumnFilter(tblAttachment.AttachmentIDColumn, uidAttachmentID, FilterOperator.OperatorEquals)
        tblAttachment.TableAdapter.Load(tblAttachment, v)
        ' Requires exactly one match; if the caption already equals the new name, nothing is
        ' saved.
        If tblAttachment.Count <> 1 Then
            Throw New CCCBusinessException("Could not locate attachment")
        ElseIf tblAttachment(0).Caption <> strNewName Then
            tblAttachment(0).Caption = strNewName

            ' Any failure during the save is reported as a duplicate-name error, with the original
            ' exception kept as the inner exception.
            Try
                tblAttachment.TableAdapter.Save(tblAttachment)
            Catch ex As Exception
                Throw New CCCBusinessException(String.Format("The attachment name '{0}' already exists", strNewName), ex)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Each call creates a new factory table just to read its permission flag; HasAddPermission
    ''' works the same way.
    ''' </summary>
    Public Shared Function HasEditPermission() As Boolean
        Return CCCObjectFactory.CreateObject(Of CCC_RecordAttachmentDataTable)().DoesUserHaveEditPermission
    End Function
    Public Shared Function HasAddPermission() As Boolean
        Return CCCObjectFactory.CreateObject(Of CCC_RecordAttachmentDataTable)().DoesUserHaveAddPermission
    End Function
End Class
