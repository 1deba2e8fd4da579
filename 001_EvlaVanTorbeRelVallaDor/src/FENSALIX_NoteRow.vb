' Typed row and table adapter for notes. Each row property reads its column through GetItemData
' and FENSALIXDataTypeConverter.Convert, and writes it through
' FENSALIXDataSetLibrary.SetRowItemData. The adapter's Load lets the base class fill the table
' first. Then, if the table asks for permission filtering and the user lacks
' AllowViewConfidentialNotes, Load removes confidential notes the user did not create, is not
' assigned to and cannot open. BuildDeleteCommandForFilter puts SQL in front of the base delete
' text. That SQL clears permission object actions, and the group links to them, whose object name
' is the ID of a note matched by the same filter.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
<System.Diagnostics.DebuggerStepThrough>
Public Class FENSALIX_NoteRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_NoteDataTable)

    ''' <summary>
    ''' Rows are made through the owning table, which supplies the DataRowBuilder. The base
    ''' constructor ties the row to that table, which the Table-based column lookups below depend
    ''' on.
    ''' </summary>
    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub


    ''' <summary>
    ''' Every property in this row has the same shape. The getter converts the stored item for its
    ''' column to the property type. The setter passes this row, the column and the value to
    ''' SetRowItemData. Load compares this name with the current user without regard to case.
    ''' </summary>
    Public Property AssignedSystemUserName() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AssignedSystemUserNameColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AssignedSystemUserNameColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' A nullable Guid, so a row whose column holds no value reads as Nothing rather than a default
    ''' Guid.
    ''' </summary>
    Public Property AssignedToSystemUserID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.AssignedToSystemUserIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AssignedToSystemUserIDColumn, value)
        End Set
    End Property

    Public Property Categories() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CategoriesColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CategoriesColumn, value)
        End Set
    End Property

    Public Property Colour() As System.Nullable(Of Integer)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(GetItemData(Table.ColourColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ColourColumn, value)
        End Set
    End Property

    Public Property CompleteDate() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.CompleteDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CompleteDateColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Load compares this to the current user name with the = operator. That differs from the
    ''' case-insensitive comparison it uses for AssignedSystemUserName.
    ''' </summary>
    Public Property CreatedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.CreatedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedByColumn, value)
        End Set
    End Property

    Public Property CreatedDate() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.CreatedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.CreatedDateColumn, value)
        End Set
    End Property

    Public Property DataSource() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceColumn, value)
        End Set
    End Property

    Public Property DataSourceID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.DataSourceIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
        End Set
    End Property

    Public Property DueDate() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.DueDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DueDateColumn, value)
        End Set
    End Property

    Public Property IsAlert() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.IsAlertColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsAlertColumn, value)
        End Set
    End Property

    Public Property IsComplete() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.IsCompleteColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsCompleteColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Load treats a note as confidential only when this has a value and the value is True. Rows
    ''' where it is Nothing or False are always kept.
    ''' </summary>
    Public Property IsConfidential() As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Table.IsConfidentialColumn))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsConfidentialColumn, value)
        End Set
    End Property

    Public Property LastModifiedBy() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.LastModifiedByColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedByColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.DateTime))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property Note() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.NoteColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.NoteColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' For a confidential note that passes neither the creator check nor the assignee check, Load
    ''' reads .Value here to build the permission object name. Such rows need a NoteID.
    ''' </summary>
    Public Property NoteID() As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Table.NoteIDColumn))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.NoteIDColumn, value)
        End Set
    End Property

    Public Property NoteInfo() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.NoteInfoColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.NoteInfoColumn, value)
        End Set
    End Property

    Public Property RowDescription() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowDescriptionColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowDescriptionColumn, value)
        End Set
    End Property

    Public Property RowPrimaryKeyValue() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.RowPrimaryKeyValueColumn))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.RowPrimaryKeyValueColumn, value)
        End Set
    End Property

End Class

Public Class FENSALIX_NoteDataTableAdapter
    Inherits EvlaVan.TorbeRel.VallaDor.DataAccess.FENSALIXDataTableAdapter

    ''' <summary>
    ''' The base load runs first, so the permission pass below only sees rows the base query fetched
    ''' for this filter.
    ''' </summary>
    Public Overrides Sub Load(data As FENSALIXDataTable, dataView As FENSALIXDataViewDataSet, cmd As FENSALIXDataCommandParameters, StartRowIndex As Integer?, MaximumNumberOfRows As Integer?)
        MyBase.Load(data, dataView, cmd, StartRowIndex, MaximumNumberOfRows)

        Dim UserName As String = data.GetCurrentUserName

        '*****FENSALIX PERMISSION CODE*****
        'If not allowed to see anyone elses notes, delete out notes entered by others
        If DirectCast(data, FENSALIX_NoteDataTable).OnlyLoadRowsUserHasPermissionsFor Then
            ' A user who holds AllowViewConfidentialNotes skips the whole pass and sees every
            ' loaded note.
            If FENSALIXPermissionsLibrary.DoesUserHavePermission(UserName, "AllowViewConfidentialNotes",
                                                            "Allow", "Action", True, data.UserProps) = False Then

                ' Load data mode is held around the deletions and closed only after AcceptChanges.
                data.BeginLoadData()
                If data.Rows.Count > 0 Then
                    ' Select() with no arguments returns an array of the rows. Deleting rows
                    ' inside the loop therefore does not disturb what is being enumerated.
                    For Each DataRow As FENSALIX_NoteRow In data.Select
                        If DataRow.IsConfidential.HasValue Then
                            If DataRow.IsConfidential.Value Then
                                ' The exemptions are tried in order: creator, then assignee, then
                                ' a per-note Open permission. The permission lookup runs only for
                                ' confidential notes that neither of the first two checks keeps.
                                If DataRow.CreatedBy = data.GetCurrentUserName Then
                                    'Allow user to see their own notes
                                ElseIf String.Equals(DataRow.AssignedSystemUserName, UserName, StringComparison.OrdinalIgnoreCase) Then
                                    'Keep showing
                                Else
                                    ' The permission object name is the note's Guid in text form,
                                    ' checked as a ConfidentialNote object.
                                    If Not FENSALIXPermissionsLibrary.DoesUserHavePermission(UserName, DataRow.NoteID.Value.ToString, "Open",
                                                              PermissionObjectType.ConfidentialNote, True, data.UserProps) Then
                                        DataRow.Delete()
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                ' AcceptChanges drops the rows marked Deleted from the table for good. Without it
                ' they would stay as pending deletions, and a later save could delete the hidden
                ' notes from the database.
                data.AcceptChanges()
                data.EndLoadData()
            End If
        End If
    End Sub
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' An empty override, so deleting note rows runs none of the base class's related-system-data
    ''' removal.
    ''' </summary>
    Public Overrides Sub DeleteRelatedSystemData(DeletedRows() As System.Data.DataRow)
    End Sub

    ''' <summary>
    ''' Builds two DELETE statements. The group-object-action rows are deleted first because they
    ''' are found by joining through the object-action rows. If the object actions went first, the
    ''' first statement would match nothing.
    ''' </summary>
    Private Function DeletePermissionGroupAndObjectActions(ByVal filter As FENSALIXDataViewDataSet) As String
        ' The same filter is used in both statements. It relies on the note table being aliased as
        ' [_FENSALIX_Note] in each join.
        Dim strWhereCasual As String = SQLLanguageWriter.BuildWhereClause(filter, False, True, Nothing, False)

        Dim strReturn As String

        strReturn = "Delete GOA From _FENSALIX_Permission_GroupObjectAction AS GOA " &
                    "INNER JOIN _FENSALIX_Permission_ObjectAction AS OA ON GOA.PermissionObjectActionID = " &
                    "OA.PermissionObjectActionID " &
                    "INNER JOIN _FENSALIX_Note AS [_FENSALIX_Note] ON OA.ObjectName = CAST([_FENSALIX_Note].NoteID AS VARCHAR(128)) " &
                    "Where " & strWhereCasual &
                    " " &
                    "Delete OA From _FENSALIX_Permission_ObjectAction AS OA " &
                    "INNER JOIN _FENSALIX_Note AS [_FENSALIX_Note] ON OA.ObjectName = CAST([_FENSALIX_Note].NoteID AS VARCHAR(128)) " &
                    "Where " & strWhereCasual

        Return strReturn
    End Function

    ''' <summary>
    ''' The permission SQL goes before the base text, so it runs in the same command while the note
    ''' rows still exist. Both of its statements join to _FENSALIX_Note, so they could not find
    ''' their targets once the notes were deleted.
    ''' </summary>
    Public Overrides Function BuildDeleteCommandForFilter(ByVal data As FENSALIXDataTable, ByVal filter As FENSALIXDataViewDataSet, ByVal IncludeChildData As Boolean) As FENSALIXDataCommandParameters


        Dim CMD As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommandForFilter(data, filter, IncludeChildData)

        CMD.CommandText = Me.DeletePermissionGroupAndObjectActions(filter) & " " & CMD.CommandText

        Return CMD

    End Function
End Class
