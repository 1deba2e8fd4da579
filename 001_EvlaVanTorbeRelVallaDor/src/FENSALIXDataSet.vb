Imports System.Runtime.Serialization
Imports System.ComponentModel

Partial Public Class FENSALIXDataSet
    Inherits DataSet
    Implements ICCCUserProps

#Region "Event Handling"
    Public Event HasUserEditedDataChanged As EventHandler
#End Region

#Region "Constructor and Setup"
    Public Sub New()
        MyBase.New()
        InitClass()
        SetupEventHandlingForTables()
        ' DataSetName is set after InitClass here, so any name chosen there is replaced by the
        ' type name. In the serialization constructors the order is reversed and InitClass has
        ' the last word.
        Me.DataSetName = Me.GetType.Name
        ' Tables added later get their edit handler through this collection event.
        AddHandler Tables.CollectionChanged, AddressOf tables_CollectionChanged
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
        Me.DataSetName = Me.GetType.Name
        InitClass()
        SetupEventHandlingForTables()
        AddHandler Tables.CollectionChanged, AddressOf tables_CollectionChanged
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext, ByVal ConstructSchema As Boolean)
        MyBase.New(info, context, ConstructSchema)
        Me.DataSetName = Me.GetType.Name
        InitClass()
        SetupEventHandlingForTables()
        AddHandler Tables.CollectionChanged, AddressOf tables_CollectionChanged
    End Sub

    Public Overrides Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.GetObjectData(info, context)
    End Sub

    Private Sub SetupEventHandlingForTables()
        For Each Table As DataTable In Me.Tables
            Dim CurTable As FENSALIXDataTable = TryCast(Table, FENSALIXDataTable)
            If CurTable IsNot Nothing Then
                ' Removing first keeps one subscription per table, even though this runs again
                ' on every collection change. Removing a handler that is not attached does
                ' nothing.
                RemoveHandler CurTable.UserHasEditedData, AddressOf ChangesDetected
                AddHandler CurTable.UserHasEditedData, AddressOf ChangesDetected
            End If
        Next
    End Sub
#Region "BeginLoadData EndLoadData"

    ''' <summary>
    ''' This value is captured by BeginLoadData and restored by EndLoadData. The calls do not
    ''' nest: a second BeginLoadData before EndLoadData records False, and EndLoadData then
    ''' leaves constraints off.
    ''' </summary>
    Private OldEnforceConstraints As Boolean

    Private Sub tables_CollectionChanged(sender As Object, e As CollectionChangeEventArgs)
        SetupEventHandlingForTables()
    End Sub

    ''' <summary>
    ''' For a plain DataSet, constraints are always set to True rather than restored, and a
    ''' failure is logged instead of thrown.
    ''' </summary>
    Public Overloads Shared Sub EndLoadData(DataSet As System.Data.DataSet)
        Dim NewDataSet As FENSALIXDataSet = TryCast(DataSet, FENSALIXDataSet)

        If (NewDataSet IsNot Nothing) Then
            NewDataSet.EndLoadData()
        Else
            Try
                DataSet.EnforceConstraints = True
            Catch ex As ConstraintException
                Dim BrokenRules As FENSALIXBrokenRulesList = FENSALIXDataSetLibrary.GetConstraintExceptionProblems(DataSet)
                WriteException(New ConstraintException("Error enabling dataset constraints: " & BrokenRules.SummariseBrokenRules.GetBrokenRulesText, ex))
            Catch ex As Exception
                WriteException(ex)
            End Try
        End If
    End Sub

    Public Overloads Sub EndLoadData()
        For Each CurTable As DataTable In Tables
            Dim Table As FENSALIXDataTable = TryCast(CurTable, FENSALIXDataTable)
            If Table IsNot Nothing Then
                ' Tables leave load mode before constraints are restored.
                Table.EndLoadData()
            End If
        Next
        Try
            ' This goes through the shadowing EnforceConstraints, so a violation carries the
            ' broken-rules text. Here it is logged, and constraints stay off.
            EnforceConstraints = OldEnforceConstraints
        Catch Ex As Exception
            WriteException(Ex)
        End Try

    End Sub

    Public Overloads Shared Sub BeginLoadData(DataSet As System.Data.DataSet)
        Dim NewDataSet As FENSALIXDataSet = TryCast(DataSet, FENSALIXDataSet)

        If (NewDataSet IsNot Nothing) Then
            NewDataSet.BeginLoadData()
        Else
            ' A plain DataSet only has constraints switched off; its tables are not put into
            ' load mode.
            DataSet.EnforceConstraints = False
        End If
    End Sub

    Public Overloads Sub BeginLoadData()
        OldEnforceConstraints = EnforceConstraints
        EnforceConstraints = False
        For Each CurTable As DataTable In Tables
            Dim Table As FENSALIXDataTable = TryCast(CurTable, FENSALIXDataTable)
            If Table IsNot Nothing Then
                Table.BeginLoadData()
            End If
        Next

    End Sub
#End Region

    ''' <summary>
    ''' This is called from the base constructors, so an override runs before the derived
    ''' class's constructor body and field initialisers. It must not depend on derived instance
    ''' fields.
    ''' </summary>
    Protected Overridable Sub InitClass()
    End Sub

#End Region

    ''' <summary>
    ''' Any FENSALIXDataTable raising UserHasEditedData marks the whole dataset as edited.
    ''' </summary>
    Private Sub ChangesDetected(sender As Object, e As EventArgs)
        Me.HasUserEditedData = True
    End Sub

    Private m_blnHasUserEditedData As Boolean

    'WARNING - If this variable is set without raising the event, need to also set the equivalent variable and flag on the table too
    Public Property HasUserEditedData As Boolean
        Get
            Return m_blnHasUserEditedData
        End Get
        Set(value As Boolean)
            ' The event fires only when the value actually changes.
            If value <> m_blnHasUserEditedData Then
                m_blnHasUserEditedData = value
                OnHasUserEditedDataChanged()
            End If
        End Set
    End Property

    Protected Overridable Sub OnHasUserEditedDataChanged()
        RaiseEvent HasUserEditedDataChanged(Me, New EventArgs())
    End Sub

    Public Overrides Function Clone() As System.Data.DataSet
        ' Only the schema is copied, no rows. Unlike Copy, the clone's own UserProps is not
        ' set here.
        Dim newDS As System.Data.DataSet = MyBase.Clone()
        For Each CurTable As DataTable In newDS.Tables
            Dim NewDSTable As FENSALIXDataTable = TryCast(CurTable, FENSALIXDataTable)
            If NewDSTable IsNot Nothing Then
                ' Tables flagged IgnoreInitVars get neither InitVars nor UserProps from the
                ' source.
                If (NewDSTable.IgnoreInitVars = False) Then
                    NewDSTable.InitVars()

                    Dim ControlTable As FENSALIXDataTable = Nothing

                    Try
                        ControlTable = TryCast(Me.Tables.Item(NewDSTable.TableName), FENSALIXDataTable)
                    Catch ex As Exception
                    End Try

                    If ControlTable IsNot Nothing Then
                        If ControlTable.UserProps IsNot Nothing Then
                            NewDSTable.UserProps = ControlTable.UserProps
                        End If
                    End If
                End If
            End If
        Next
        Return newDS
    End Function

    Public Overloads Function Copy() As FENSALIXDataSet
        Dim objNewDataSet As System.Data.DataSet = Nothing
        ' This locks the same object as Validate, so a copy and a validation of this dataset
        ' never run at the same time.
        SyncLock Me
            BeginLoadData()

            Try
                objNewDataSet = MyBase.Copy
            Catch ex As InvalidOperationException
                ' One retry after a one-second pause. A second InvalidOperationException
                ' propagates.
                System.Threading.Thread.Sleep(1000)
                objNewDataSet = MyBase.Copy
            Catch ex As Exception
                Throw
            Finally
                EndLoadData()
            End Try


            For Each CurTable As Object In objNewDataSet.Tables
                Dim NewDSTable As FENSALIXDataTable = TryCast(CurTable, FENSALIXDataTable)
                If NewDSTable IsNot Nothing Then
                    Dim OldDSTable As FENSALIXDataTable = Nothing

                    Try
                        OldDSTable = TryCast(Me.Tables.Item(NewDSTable.TableName), FENSALIXDataTable)
                    Catch ex As Exception
                    End Try

                    If OldDSTable IsNot Nothing Then
                        If OldDSTable.UserProps IsNot Nothing Then
                            NewDSTable.UserProps = OldDSTable.UserProps
                        End If
                        NewDSTable.CopyIsColumnLoadedInformation(OldDSTable)
                    End If
                End If
            Next

            ' The base Copy creates an instance of this dataset's runtime type, so the cast
            ' also holds for subclasses.
            Dim newDS As FENSALIXDataSet = DirectCast(objNewDataSet, FENSALIXDataSet)
            newDS.UserProps = Me.UserProps
            Return newDS
        End SyncLock
    End Function

    Public Overridable Function CopyForNewRecord() As FENSALIXDataSet
        ' The base returns Nothing; only overrides produce a dataset.
        Return Nothing
    End Function

    Public Sub AutoAddRelationsToParentTable(ParentTable As DataTable)
        For Each Table As DataTable In Tables
            Dim KeyColumns() As DataColumn
            Dim FENSALIXTable As FENSALIXDataTable = TryCast(ParentTable, FENSALIXDataTable)
            If FENSALIXTable IsNot Nothing Then
                KeyColumns = FENSALIXTable.PrimaryKey
            Else
                KeyColumns = ParentTable.PrimaryKey
            End If

            If Table IsNot ParentTable Then
                Dim ColumnsWithMatchingName As New List(Of DataColumn)

                For Each ParentKeyColumn As DataColumn In KeyColumns
                    Dim ChildsMatchingColumn As DataColumn = FindColumn(Table, ParentKeyColumn.ColumnName, True)
                    If ChildsMatchingColumn IsNot Nothing Then
                        Dim ChildsMatchingFENSALIXColumn As FENSALIXDataColumn = TryCast(ChildsMatchingColumn, FENSALIXDataColumn)
                        If (ChildsMatchingFENSALIXColumn IsNot Nothing AndAlso ChildsMatchingFENSALIXColumn.ColumnType IsNot Nothing) Then
                            ' Non-DB columns are skipped, so they never count as a match.
                            If ChildsMatchingFENSALIXColumn.ColumnType <> ColumnType.DBColumn Then Continue For

                            ColumnsWithMatchingName.Add(ChildsMatchingColumn)
                        Else
                            ColumnsWithMatchingName.Add(ChildsMatchingColumn)
                        End If
                    End If
                Next

                ' A relation is added only when every parent key column has a matching child
                ' column. Example: key (A, B), where the child has A as a DB column but B as
                ' another column type, gives 1 of 2 matches, so no relation is added.
                If KeyColumns.Length = ColumnsWithMatchingName.Count Then
                    EnsureRelationIsAdded(KeyColumns, ColumnsWithMatchingName.ToArray)
                End If
            End If
        Next
    End Sub

    Public Function EnsureRelationIsAdded(ParentTableDataColumn As DataColumn, ChildTableDataColumn As DataColumn, Optional RelationName As String = "") As DataRelation
        ' Example: parent "Order Lines", child "Line Items" and column "Order ID" give
        ' "FK_OrderLines_parentof_LineItems_OrderID".
        If IsBlank(RelationName) Then RelationName = "FK_" & ParentTableDataColumn.Table.TableName.Replace(" ", "") & "_parentof_" & ChildTableDataColumn.Table.TableName.Replace(" ", "") & "_" & ChildTableDataColumn.ColumnName.Replace(" ", "")

        Dim NewDataRelation As DataRelation = Nothing

        ' When a relation of that name already exists, nothing changes and Nothing is
        ' returned.
        If Relations.Contains(RelationName) = False Then
            NewDataRelation = New DataRelation(RelationName, ParentTableDataColumn, ChildTableDataColumn)

            Dim NewForeignKeyConstraint As ForeignKeyConstraint
            If NewDataRelation.ChildKeyConstraint IsNot Nothing Then
                NewForeignKeyConstraint = NewDataRelation.ChildKeyConstraint
            Else
                NewForeignKeyConstraint = New ForeignKeyConstraint(RelationName, ParentTableDataColumn, ChildTableDataColumn)
                If ChildTableDataColumn.Table.Constraints.Contains(NewForeignKeyConstraint.ConstraintName) = False Then
                    ChildTableDataColumn.Table.Constraints.Add(NewForeignKeyConstraint)
                End If
            End If

            If NewForeignKeyConstraint IsNot Nothing Then
                ' Cascade means changing a parent key updates the child keys. SetNull means
                ' deleting a parent sets the child's key column to null instead of deleting
                ' the child.
                NewForeignKeyConstraint.UpdateRule = Rule.Cascade
                NewForeignKeyConstraint.DeleteRule = Rule.SetNull
            End If

            Relations.Add(NewDataRelation)
        End If

        Return NewDataRelation
    End Function

    Public Sub EnsureRelationIsAdded(ParentTableDataColumns() As DataColumn, ChildTableDataColumns() As DataColumn)
        ' The name is built from the first column's tables only, so there is one composite
        ' relation per parent/child table pair.
        Dim RelationName = "PK_" & ParentTableDataColumns(0).Table.TableName.Replace(" ", "") & "_parentof_" & ChildTableDataColumns(0).Table.TableName.Replace(" ", "")

        If Relations.Contains(RelationName) = False Then
            Dim NewDataRelation As DataRelation = New DataRelation(RelationName, ParentTableDataColumns, ChildTableDataColumns)
            Relations.Add(NewDataRelation)
        End If

        Dim NewForeignKeyConstraint As ForeignKeyConstraint = New ForeignKeyConstraint(RelationName, ParentTableDataColumns, ChildTableDataColumns)
        NewForeignKeyConstraint.UpdateRule = Rule.Cascade
        NewForeignKeyConstraint.DeleteRule = Rule.SetNull
        ' A constraint of that name already on the child table is left as it is.
        If ChildTableDataColumns(0).Table.Constraints.Contains(NewForeignKeyConstraint.ConstraintName) = False Then
            ChildTableDataColumns(0).Table.Constraints.Add(NewForeignKeyConstraint)
        End If
    End Sub

    Public Function EnsureTableIsAdded(Table As DataTable) As DataTable
        ' If a table of that name exists, it is returned and the passed table is not added.
        ' Callers must use the return value.
        If Tables.Contains(Table.TableName) = False Then
            Tables.Add(Table)
            Return Table
        Else
            Return Tables.Item(Table.TableName)
        End If
    End Function

    <DebuggerNonUserCodeAttribute()>
    Public Shadows ReadOnly Property Tables As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property

    <DebuggerNonUserCodeAttribute()>
    Public Shadows ReadOnly Property Relations As DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property

    <DebuggerNonUserCodeAttribute()>
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    <DebuggerNonUserCodeAttribute()>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

#Region "Validation"
    Public ReadOnly Property IsValidated As Boolean
        Get
            ' Only FENSALIXDataTable instances count. With none, the result is True and Save
            ' skips validation.
            Dim blnValidated As Boolean = True
            For Each CurTable In Tables
                Dim Table As FENSALIXDataTable = TryCast(CurTable, FENSALIXDataTable)
                If Table IsNot Nothing Then
                    blnValidated = blnValidated And Table.HasValidationBeenDone
                End If
            Next
            Return blnValidated
        End Get
    End Property

    ''' <summary>
    ''' Checks validation rules for all rows in the dataset and returns what rules were broken
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function Validate() As FENSALIXBrokenRulesList
        Return Validate(False, Nothing)
    End Function

    ''' <summary>
    ''' Checks validation rules for all rows in the dataset and returns what rules were broken
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function Validate(ValidateUnchangedRowsAlso As Boolean) As FENSALIXBrokenRulesList
        Return Validate(ValidateUnchangedRowsAlso, Nothing)
    End Function

    ''' <summary>
    ''' Checks validation rules for all rows in the dataset and returns what rules were broken
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Overridable Function Validate(ValidateUnchangedRowsAlso As Boolean, MainRowToValidate As FENSALIXDataRow) As FENSALIXBrokenRulesList
        SyncLock Me
            Dim brlRules As New FENSALIXBrokenRulesList

            Dim TablesInOrder As DataTable()
            ' With a main row, only the tables from GetChildTables are validated. The main
            ' row's own table and the tables from GetParentTables are then flagged as done.
            If MainRowToValidate IsNot Nothing Then
                TablesInOrder = GetChildTables(MainRowToValidate.Table)
            Else
                TablesInOrder = GetTablesInInsertOrder()
            End If

            For Each CurDataTable As DataTable In TablesInOrder
                Dim CurTable As FENSALIXDataTable = TryCast(CurDataTable, FENSALIXDataTable)
                If CurTable IsNot Nothing Then
                    'Validate rows
                    brlRules.AppendRules(ValidateTableData(CurTable, ValidateUnchangedRowsAlso))
                End If
            Next

            If MainRowToValidate IsNot Nothing Then
                MainRowToValidate.Table.SetValidationAsDone()
                Dim ParentTables = GetParentTables(MainRowToValidate.Table)
                For Each CurDataTable In ParentTables
                    Dim CurTable As FENSALIXDataTable = TryCast(CurDataTable, FENSALIXDataTable)
                    If CurTable IsNot Nothing Then
                        CurTable.SetValidationAsDone()
                    End If
                Next
            End If
            'Check Cross table validation
            CustomValidateDataSet(brlRules)

            Return brlRules
        End SyncLock
    End Function

    Protected Overridable Function ValidateTableData(Table As FENSALIXDataTable, ValidateUnchangedRowsAlso As Boolean) As FENSALIXBrokenRulesList
        Return Table.Validate(ValidateUnchangedRowsAlso)
    End Function

    Protected Friend Overridable Sub CustomValidateDataSet(Rules As FENSALIXBrokenRulesList)
    End Sub
#End Region

#Region "Methods for getting old data set_Get old dataSet"
    ''' <summary>
    ''' True when this DataSet was copied from an original DataSet that does not allow reloading data.
    ''' In that case the changes made here are merged back to the original dataset using StoreChanges
    ''' </summary>
    ''' <remarks>
    ''' Original data set is stored in OriginalDataSet property
    ''' StoreChanges copies data to the original data set
    ''' </remarks>
    Public ReadOnly Property ShouldMergeChangesToOriginalDataSet As Boolean
        Get
            ' True only when this dataset was copied from a dataset that does not allow
            ' reloading.
            Return OriginalDataSet IsNot Nothing AndAlso OriginalDataSet.AllowReloadData = False
        End Get
    End Property

    Private m_dstOriginalDataSet As FENSALIXDataSet

    ''' <summary>
    ''' Original DataSet that this DataSet was copied from in order to load data for this dataset
    ''' </summary>
    ''' <remarks></remarks>
    Public Property OriginalDataSet As FENSALIXDataSet
        Set(value As FENSALIXDataSet)
            m_dstOriginalDataSet = value
        End Set
        Get
            Return m_dstOriginalDataSet
        End Get
    End Property
    ''' <summary>
    ''' Returns the original parent dataset that has not been copied in a editing window
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMostOriginalDataSet() As FENSALIXDataSet
        Dim CurDataSet As FENSALIXDataSet = Me
        ' The OriginalDataSet chain must end. A dataset that is its own original loops here
        ' forever.
        Do While CurDataSet.OriginalDataSet IsNot Nothing
            CurDataSet = CurDataSet.OriginalDataSet
        Loop
        Return CurDataSet
    End Function

    ''' <summary>
    ''' Created a new data set and copies all the data and validation rules from a row in another (either the original row or an row in the original table)
    ''' </summary>
    ''' <param name="OriginalRow">Row to copy data from</param>
    ''' <param name="ForceReloadData">If false, then will check if the new dataset is intended for reloading or just loading with same data</param>
    ''' <param name="OptionalDataSetToUse"></param>
    ''' <returns>Returns a row that represents the original row passed in.
    ''' If the dataset is new or the force reload option was used the the returned row will be a different row to the original row
    ''' If the original row is given and the dataset only has data copied to it then this property will be the same as the original row property passed in</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function CreateDataSetCopyForOriginalRow(OriginalRow As FENSALIXDataRow, ForceReloadData As Boolean, OptionalDataSetToUse As FENSALIXDataSet) As FENSALIXDataRow
        Return CreateDataSetCopyForOriginalRow(OriginalRow, ForceReloadData, OptionalDataSetToUse, Nothing)
    End Function

    ''' <summary>
    ''' Created a new data set and copies all the data and validation rules from a row in another (either the original row or an row in the original table)
    ''' </summary>
    ''' <param name="OriginalRow">Row to copy data from</param>
    ''' <param name="ForceReloadData">If false, then will check if the new dataset is intended for reloading or just loading with same data</param>
    ''' <param name="OptionalDataSetToUse">DataSet to clone</param>
    ''' <param name="OptionalViewWithColumnsToLoad">Columns that should be loaded into the table. Will be used to set IsColumnLoaded values for the table</param>
    ''' <returns>Returns a row that represents the original row passed in.
    ''' If the dataset is new or the force reload option was used the the returned row will be a different row to the original row
    ''' If the original row is given and the dataset only has data copied to it then this property will be the same as the original row property passed in</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function CreateDataSetCopyForOriginalRow(OriginalRow As FENSALIXDataRow, ForceReloadData As Boolean, OptionalDataSetToUse As FENSALIXDataSet, OptionalViewWithColumnsToLoad As FENSALIXDataViewDataSet) As FENSALIXDataRow
        Dim NewDataSet As FENSALIXDataSet = CreateDataSetClone(OriginalRow.Table, OptionalDataSetToUse)
        NewDataSet.Clear()

        Return NewDataSet.CopyDataForOriginalRow(OriginalRow, ForceReloadData, OptionalViewWithColumnsToLoad)
    End Function

    Public Shared Function CreateDataSetCopyForOriginalTable(OriginalTable As FENSALIXDataTable, ForceReloadData As Boolean, NewDataSet As FENSALIXDataSet) As FENSALIXDataTable
        Dim NewDataSet2 As FENSALIXDataSet = CreateDataSetClone(OriginalTable, NewDataSet)
        Return NewDataSet2.CopyDataForOriginalTable(OriginalTable, ForceReloadData)
    End Function

    Protected Shared Function CreateDataSetClone(OriginalTable As FENSALIXDataTable, NewDataSet As FENSALIXDataSet) As FENSALIXDataSet
        CheckNotNothing(OriginalTable, "OriginalTable")

        Dim OldDataSet As FENSALIXDataSet = OriginalTable.DataSet
        Dim NewDataSet2 As FENSALIXDataSet

        'Create new empty dataset from existing dataset here by cloning the selected table's dataset (the dataset, tables and relations but not the data).
        If NewDataSet Is Nothing AndAlso OldDataSet IsNot Nothing AndAlso OldDataSet.AllowReloadData = False Then
            'If no data set is required and we can use the orginal data set of the table's dataset in order to get data, then to save Db processing time then just use clone of the original data set of the table's dataset.
            NewDataSet2 = DirectCast(OldDataSet.Clone(), FENSALIXDataSet)
            ' This branch runs only when no dataset is supplied and the source does not allow
            ' reloading. The whole source schema is cloned, and the copy keeps the source as
            ' OriginalDataSet, so edits are later merged back rather than saved.
            NewDataSet2.OriginalDataSet = OldDataSet
            NewDataSet2.RememberRowsThatAreAddedInOriginalDataSet()

            Return NewDataSet2
        Else
            'If a data set has been given then clone this provided dataset
            If NewDataSet IsNot Nothing Then
                NewDataSet2 = DirectCast(NewDataSet.Clone(), FENSALIXDataSet)
            Else
                NewDataSet2 = OriginalTable.CreateDefaultDataSetForTable()
            End If

            'Ensure that the new dataset does not allow reloading data (the old dataset value is passed in to new dataset by cloning)
            NewDataSet2.AllowReloadData = False
            ' OriginalDataSet is the table's dataset and may be Nothing. Whether StoreChanges
            ' later merges or saves depends on that dataset's own AllowReloadData.
            NewDataSet2.OriginalDataSet = OldDataSet

            Dim NewTable As FENSALIXDataTable
            If NewDataSet2.Tables.Contains(OriginalTable.TableName) Then
                NewTable = DirectCast(NewDataSet2.Tables(OriginalTable.TableName), FENSALIXDataTable)
            Else
                NewTable = DirectCast(OriginalTable.Clone, FENSALIXDataTable)
                NewTable.RemoveDataColumnsFromLinkedDataSourceDefinitions()
                NewDataSet2.Tables.Add(NewTable)
            End If

            ' This must run after OriginalDataSet is set, because it snapshots the Added rows
            ' of that dataset. MergeChangesToOriginalDataSet relies on the snapshot.
            NewDataSet2.RememberRowsThatAreAddedInOriginalDataSet()

            Return NewDataSet2
        End If
    End Function

    ''' <summary>
    ''' Copies data from another row to fill this dataset.
    ''' </summary>
    ''' <param name="OriginalRow">Row to copy data from</param>
    ''' <param name="ForceReloadData">In not set to true then data will only be reloading data from the original data set if the dataset.AllowReloadData flag is false</param>
    ''' <remarks>OriginalDataSet is cleared after the data has been reloaded</remarks>
    Public Overridable Function CopyDataForOriginalRow(OriginalRow As FENSALIXDataRow, ForceReloadData As Boolean, OptionalViewWithColumnsToLoad As FENSALIXDataViewDataSet) As FENSALIXDataRow
        'Check if data can be loaded from original data after empty dataset is initialised with a datasource definition (usually blank in database at the moment)
        Dim TableName As String = OriginalRow.Table.TableName
        Dim NewTable As FENSALIXDataTable = DirectCast(Tables(TableName), FENSALIXDataTable)
        NewTable.AddDataColumnsFromDataSourceDefinition(False)

        ' The row must belong to OriginalDataSet. The check also passes when both are Nothing.
        CheckEquals(OriginalDataSet, OriginalRow.Table.DataSet, "OriginalRow.Table.DataSet")

        Dim NewRow As FENSALIXDataRow
        ' Only the first loaded row is returned. When the load returns no rows the result is
        ' Nothing and no child data is loaded.
        If ForceReloadData = True OrElse OriginalDataSet Is Nothing OrElse OriginalDataSet.AllowReloadData = True Then
            'load row from database

            'Without these instructions it is possible for the table to have data from another record in it when there are multiple records.
            If OptionalViewWithColumnsToLoad Is Nothing Then OptionalViewWithColumnsToLoad = OriginalRow.GetRowFilter(False, False)
            NewTable.AddColumnsForLoadingRowToEdit(OptionalViewWithColumnsToLoad)

            ' Constraints are switched off for the load, and this method does not switch them
            ' back on.
            NewTable.DataSet.EnforceConstraints = False

            NewTable.TableAdapter.Load(NewTable, OptionalViewWithColumnsToLoad)

            If NewTable.Rows.Count > 0 Then
                NewRow = DirectCast(NewTable.Rows(0), FENSALIXDataRow)
                LoadChildDataForRow(NewRow)
            Else
                NewRow = Nothing
            End If

            ' With OriginalDataSet cleared, ShouldMergeChangesToOriginalDataSet is False.
            ' StoreChanges on this dataset then saves to the database instead of merging into
            ' the source dataset.
            OriginalDataSet = Nothing
        Else
            'otherwise copy data to be sure new data set is purely data
            BeginLoadData()
            ' On the copy path, tables before this one in insert order are filled first, then
            ' the row and its descendants, all with constraints off. OriginalDataSet stays
            ' set, so StoreChanges merges back instead of saving.
            If OriginalDataSet IsNot Nothing Then CopyParentDataIntoDataSetTables(OriginalDataSet, Me, NewTable.TableName)
            CopyChildDataIntoDataSetTables(OriginalDataSet, Me, OriginalRow)
            EndLoadData()
            Dim NewRows() As DataRow = NewTable.Select(OriginalRow.GetRowFilter(False, False))
            ' Exactly one row matching the original row's filter must end up in the table.
            ' None, or several, fails the check.
            CheckCondition(NewRows.Length = 1, "Can't find copied row in child dataset")
            NewRow = TryCast(NewRows(0), FENSALIXDataRow)
        End If

        ' The flag is reset after loading so the fresh copy starts unedited. This raises
        ' HasUserEditedDataChanged if the load left the flag True.
        HasUserEditedData = False
        Return NewRow
    End Function

    Public Overridable Function CopyDataForOriginalTable(OriginalTable As FENSALIXDataTable, ForceReloadData As Boolean) As FENSALIXDataTable
        'Method can also be used to clone a new dataset with all the associated data per table (and how it originated) in the original data set
        'Data is added to this new table from the source of the table

        CheckEquals(OriginalDataSet, OriginalTable.DataSet, "OriginalTable.DataSet")

        ' Only tables ordered before OriginalTable get rows. The returned table's own rows are
        ' not copied here.
        If OriginalDataSet IsNot Nothing Then
            CopyParentDataIntoDataSetTables(OriginalDataSet, Me, OriginalTable.TableName)
        End If
        ' Clearing OriginalDataSet makes StoreChanges save to the database instead of merging.
        If ForceReloadData = True Then OriginalDataSet = Nothing
        Return DirectCast(Tables(OriginalTable.TableName), FENSALIXDataTable)
    End Function

    Protected Overloads Shared Sub CopyParentDataIntoDataSetTables(SourceDataSet As DataSet, DestinationDataSet As DataSet, DestinationTableName As String)
        DestinationDataSet.EnforceConstraints = False
        'copy data for parent tables
        Dim FENSALIXDataSetSource As FENSALIXDataSet = TryCast(SourceDataSet, FENSALIXDataSet)
        Dim TablesInInsertOrder As DataTable()
        If FENSALIXDataSetSource Is Nothing Then
            TablesInInsertOrder = FENSALIXDataSetLibrary.GetTablesInInsertOrder(SourceDataSet)
        Else
            TablesInInsertOrder = FENSALIXDataSetSource.GetTablesInInsertOrder
        End If
        For Each SourceDataTable As DataTable In TablesInInsertOrder
            ' Tables are copied in insert order up to the destination table, where the loop
            ' stops. Only tables ordered before it receive rows. If the name never appears,
            ' every table is copied.
            If SourceDataTable.TableName = DestinationTableName Then
                'do not copy data for child tables yet, they need to be related in a particular order
                Exit For
            Else
                'copy parent table data
                If DestinationDataSet.Tables.Contains(SourceDataTable.TableName) Then

                    Dim DestinationDataTable As DataTable = DestinationDataSet.Tables.Item(SourceDataTable.TableName)
                    ' Rows are copied only between tables of the same runtime type present in
                    ' both datasets. Select() with no arguments skips Deleted rows.
                    If DestinationDataTable.GetType() Is SourceDataTable.GetType Then
                        For Each SourceDataRow As DataRow In SourceDataTable.Select()
                            LoadDataRow(DestinationDataTable, SourceDataRow, True, Nothing)
                        Next

                        Dim PotentialFENSALIXDataTable As FENSALIXDataTable = TryCast(DestinationDataTable, FENSALIXDataTable)
                        Dim SourceFENSALIXDataTable As FENSALIXDataTable = TryCast(SourceDataTable, FENSALIXDataTable)

                        If PotentialFENSALIXDataTable IsNot Nothing And SourceFENSALIXDataTable IsNot Nothing Then
                            ' HasLoadedData records whether the destination table now holds
                            ' any rows.
                            PotentialFENSALIXDataTable.HasLoadedData = PotentialFENSALIXDataTable.Rows.Count > 0
                        End If
                    End If
                End If
            End If
        Next
        Try
            DestinationDataSet.EnforceConstraints = True
        Catch ex As Exception
        End Try
    End Sub

    Protected Overloads Shared Sub CopyChildDataIntoDataSetTables(SourceDataSet As DataSet, DestinationDataSet As DataSet, OriginalRow As DataRow)
        Const StartWithEmptyTable As Boolean = True
        DestinationDataSet.EnforceConstraints = False
        'Find table to start 
        Dim StartWithSelectedTable As FENSALIXDataTable = TryCast(DestinationDataSet.Tables(OriginalRow.Table.TableName), FENSALIXDataTable)
        ' The destination must hold a FENSALIXDataTable with the original row's table name.
        ' The row itself is copied even when SourceDataSet is Nothing.
        StartWithSelectedTable.BeginLoadData()
        'Copy Selected row to child table
        LoadDataRow(StartWithSelectedTable, OriginalRow, True, Nothing)
        StartWithSelectedTable.EndLoadData()

        'Copy selected rows table's children and forward
        If SourceDataSet IsNot Nothing Then

            Dim FoundOriginalTableInSelectOrder As Boolean = False
            For Each SourceDataRelation As DataRelation In FENSALIXDataSetLibrary.GetRelationsInInsertOrder(SourceDataSet)
                If SourceDataRelation.ParentTable.TableName = OriginalRow.Table.TableName OrElse FoundOriginalTableInSelectOrder Then
                    ' StartWithEmptyTable is always True. Once a relation whose parent is the
                    ' original row's table is met, the flag latches and every later relation
                    ' in insert order is processed too. Example: with relations A-B then B-C
                    ' and the row in A, the B rows related to the copied A row are copied,
                    ' then the C rows related to those B rows.
                    FoundOriginalTableInSelectOrder = StartWithEmptyTable Or FoundOriginalTableInSelectOrder
                    ' Relations are matched by name between source and destination. A child
                    ' table is filled only when both sides share the same runtime type.
                    If DestinationDataSet.Relations.Contains(SourceDataRelation.RelationName) Then

                        Dim DestinationDataRelation As DataRelation = DestinationDataSet.Relations(SourceDataRelation.RelationName)
                        Dim DestinationChildTable As FENSALIXDataTable = TryCast(DestinationDataRelation.ChildTable, FENSALIXDataTable)
                        If DestinationChildTable IsNot Nothing AndAlso DestinationChildTable.GetType() Is SourceDataRelation.ChildTable.GetType Then
                            CopyChildDataForDataTable(DestinationDataRelation, SourceDataRelation, DestinationChildTable)
                        End If
                    End If
                End If
            Next
        End If
        ' If constraints cannot be re-enabled, the exception is dropped and they stay off. The
        ' earlier EnforceConstraints value is not restored; the target is always True.
        Try
            DestinationDataSet.EnforceConstraints = True
        Catch ex As Exception
        End Try

    End Sub

    Protected Overloads Shared Sub CopyChildDataForDataTable(RelationFromDestinationDataSet As DataRelation, RelationFromSourceDataSet As DataRelation, DestinationTable As DataTable)
        'copy data for child table
        CheckNotNothing(RelationFromDestinationDataSet, "RelationFromDestinationDataSet")
        CheckNotNothing(DestinationTable, "DestinationTable")
        Dim ParentRows() As FENSALIXDataRow = DirectCast(RelationFromDestinationDataSet.ParentTable.Select(), FENSALIXDataRow())
        ' Child rows are taken only for parent rows already in the destination. With no parent
        ' rows, nothing is copied and HasLoadedData is left unchanged.
        If ParentRows.Length > 0 Then

            Dim SourceDataTable As FENSALIXDataTable = TryCast(RelationFromSourceDataSet.ChildTable, FENSALIXDataTable)
            Dim DataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(TryCast(RelationFromDestinationDataSet.ChildTable, FENSALIXDataTable))
            AddFilterForRelatedRows(DataView.Filters, ParentRows, RelationFromDestinationDataSet.ParentColumns, RelationFromDestinationDataSet.ChildColumns)
            For Each SourceDataRow As DataRow In SourceDataTable.Select(DataView)
                LoadDataRow(DestinationTable, SourceDataRow, True, Nothing)
            Next

            Dim PotentialFENSALIXDataTable As FENSALIXDataTable = TryCast(DestinationTable, FENSALIXDataTable)

            If PotentialFENSALIXDataTable IsNot Nothing Then
                PotentialFENSALIXDataTable.HasLoadedData = PotentialFENSALIXDataTable.Rows.Count > 0
            End If
        End If

    End Sub

#End Region

#Region "Methods for remembering changes_NewRows"
    Private m_lstAddedRowsInOriginalDataSet As New List(Of DataRow)
    ''' <summary>
    ''' Snapshot of the rows that are Added in OriginalDataSet at this moment. Rows added to the
    ''' original later are not in the list. The list is cleared first, so a second call replaces
    ''' it rather than extending it.
    ''' </summary>
    Public Sub RememberRowsThatAreAddedInOriginalDataSet()
        m_lstAddedRowsInOriginalDataSet.Clear()

        If OriginalDataSet IsNot Nothing Then
            For Each DestinationDataTable As DataTable In OriginalDataSet.Tables
                For Each DestinationDataRow As DataRow In DestinationDataTable.Rows
                    If DestinationDataRow.RowState = DataRowState.Added Then
                        m_lstAddedRowsInOriginalDataSet.Add(DestinationDataRow)
                    End If
                Next
            Next
        End If
    End Sub
#End Region

#Region "StoreChanges_Merge changes back into original data set"
    Public Overridable Sub StoreChanges()
        If ShouldMergeChangesToOriginalDataSet Then
            MergeChangesToOriginalDataSet()
            ' The field is set directly, so HasUserEditedDataChanged is not raised and the
            ' tables' own edited flags are left untouched. If Save throws, the flag stays
            ' True.
            m_blnHasUserEditedData = False
        Else
            Save()
            m_blnHasUserEditedData = False
        End If
    End Sub

    Public Sub SetIgnoreDataConflicts(Value As Boolean)
        For Each Table In Me.Tables
            Dim FENSALIXTable As FENSALIXDataTable = TryCast(Table, FENSALIXDataTable)
            If FENSALIXTable IsNot Nothing Then
                FENSALIXTable.IgnoreDataConflicts = Value
            End If
        Next
    End Sub

    Public Overridable Sub MergeChangesToOriginalDataSet()
        ' With preserveChanges False, values from this copy overwrite the current values of
        ' matching rows in the original, including edits made there after the copy was taken.
        OriginalDataSet.Merge(Me, False)

        'Remove validation errors as merge copies over validation errors when they are in the original source too.
        For Each Table As DataTable In OriginalDataSet.Tables
            ' Validation errors are cleared on every table of the original, not only on the
            ' tables the merge touched.
            Dim st As FENSALIXDataTable = TryCast(Table, FENSALIXDataTable)
            If st IsNot Nothing Then
                st.ClearValidationErrors()
            End If
        Next

        ' Rows that were already Added in the original before the copy was taken come back
        ' from Merge as Modified. AcceptChanges then SetAdded turns them back into Added rows
        ' that hold the merged values, so Save still inserts them. SetAdded only works on
        ' Unchanged rows, which is why AcceptChanges comes first.
        For Each DestinationDataRow As DataRow In m_lstAddedRowsInOriginalDataSet
            If DestinationDataRow.RowState = DataRowState.Modified Then
                DestinationDataRow.AcceptChanges()
                If DestinationDataRow.RowState = DataRowState.Unchanged Then 'Merge changes AcceptChanges if the ID column is blank
                    DestinationDataRow.SetAdded()
                End If
            ElseIf DestinationDataRow.RowState = DataRowState.Deleted Then
                ' A row that was only ever Added and is now Deleted was never stored.
                ' AcceptChanges drops it from the table, so Save has no delete to send.
                DestinationDataRow.AcceptChanges()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Find the number of rows in the DataSet in an unaccepted state (added, modified or deleted)
    ''' </summary>
    ''' <param name="RowToExcludeFromCount"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function GetCountOfChangedRows(RowToExcludeFromCount As DataRow) As Integer
        'are there any pending changes?
        Dim Count As Integer = 0
        For Each Table As DataTable In Me.Tables
            For Each Row As DataRow In Table.Rows
                If Row.RowState <> DataRowState.Unchanged AndAlso Row IsNot RowToExcludeFromCount Then Count += 1
            Next
        Next


        ' Adds the changes of the whole original chain. RowToExcludeFromCount applies only to
        ' this dataset's rows.
        If m_dstOriginalDataSet IsNot Nothing AndAlso m_dstOriginalDataSet IsNot Me Then
            Count += m_dstOriginalDataSet.GetCountOfChangedRows(Nothing)
        End If
        Return Count
    End Function

    ''' <summary>
    ''' Find the number of rows in the DataSet in an unaccepted state (added, modified or deleted)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function GetCountOfChangedRows() As Integer
        Return GetCountOfChangedRows(Nothing)
    End Function

#End Region

#Region "Save"
    Private m_blnAllowReloadData As Boolean
    Public Property AllowReloadData() As Boolean
        Get
            Return m_blnAllowReloadData
        End Get
        Set(ByVal Value As Boolean)
            m_blnAllowReloadData = Value
        End Set
    End Property
    ''' <summary>
    ''' For Copying back to original DataSet AllowReloadData should be set to false for the new DataSet with its own copied relations
    ''' 
    ''' This is due to problems where the original relation is higher than the new data set, which would give an error on saving.
    ''' 
    ''' Deletes all rows, but leaves data in custom properties
    ''' </summary>
    ''' <remarks>This is due to problems where the original relation is higher than the new data set, which would give an error on saving.</remarks>
    Protected Sub SaveWithReplaceAllChildData()
        ' Snapshot of the relations. For a dataset without relations the array is empty.
        Dim NewRelations(Relations.Count - 1) As DataRelation
        Relations.CopyTo(NewRelations, 0)
        SaveWithReplaceChildData(NewRelations)
    End Sub


    ''' <summary>
    ''' Saves a data set (or a part of it) that has been filled with data 
    ''' </summary>
    ''' <remarks>
    ''' When called on a Modified parent and a added child, this routine will write a modifed SQL Template (since it is updating the parent's data) 
    ''' When called on a NEW parent with a modified child, this routine will write an INSERT SQL Template, (since it is inserting a new parent's data)
    ''' which is fine since it is doing a SaveAll.
    ''' </remarks>
    Public Overridable Sub Save()
        Using Context As New FENSALIXExecutionContext("DataSetSave")
            'Check the data set is valid
            If IsValidated = False Then
                ' Validation runs only when some table is not flagged as validated, and
                ' warnings do not block the save. It runs before the HasChanges check, so an
                ' invalid dataset throws even when there is nothing to save.
                Dim BrokenRules As FENSALIXBrokenRulesList = Validate()
                If BrokenRules IsNot Nothing AndAlso BrokenRules.IsAllValidAllowWarnings = False Then
                    Throw New FENSALIXDataValidationException("Cannot be saved, dataset is not valid", BrokenRules, Nothing)
                End If
            End If

            If HasChanges() = False Then Exit Sub

            ' This local is separate from the field used by BeginLoadData/EndLoadData, so a
            ' save does not disturb the value a load in progress will restore.
            Dim OldEnforceConstraints As Boolean
            OldEnforceConstraints = EnforceConstraints
            EnforceConstraints = False

            Try
            Using TS As New FENSALIXTransactionScope()

                JustBeforeSaveTableData()

                Dim CurTableIndex As Integer
                Dim TablesInInsertOrder As DataTable() = GetTablesInInsertOrder()
                ' With no tables nothing is saved, but both hooks still run.
                If TablesInInsertOrder.Length > 0 Then
                    'This loop deletes all deleted rows from the parent table. If ON DELETE CASCADE is configured in SQL, then child data in the SQL server 
                    '   only will be deleted. The rows that still exist in memory will be updated to have the same row state as added rows and will be saved
                    For CurTableIndex = TablesInInsertOrder.Length - 1 To 0 Step -1
                        ' Deletes run from the last table in insert order to the first, so
                        ' child rows are removed before the parents they reference.
                        Dim Table As FENSALIXDataTable = TryCast(TablesInInsertOrder(CurTableIndex), FENSALIXDataTable)
                        If Table IsNot Nothing Then
                            SaveTableData(Table, DataRowState.Deleted)
                        End If
                    Next

                    'save the parent rows first so that the childs can be associated with the parent id
                    For CurTableIndex = 0 To TablesInInsertOrder.Length - 1
                        Dim Table As FENSALIXDataTable = TryCast(TablesInInsertOrder(CurTableIndex), FENSALIXDataTable)
                        If Table IsNot Nothing Then
                            ' Added Or Modified combines the flag values (4 Or 16 = 20), so
                            ' one call handles both states.
                            SaveTableData(Table, DataRowState.Added Or DataRowState.Modified)
                        End If
                    Next
                End If

                JustAfterSaveTableData()

                ' Complete is reached only when every table saved without an exception.
                TS.Complete()
            End Using
            'Changes are not accepted automatically after saving

            Finally
            Try
                ' A failure to re-enable constraints is logged, not thrown, so Save still
                ' returns normally.
                EnforceConstraints = OldEnforceConstraints
            Catch ex As Exception
                WriteException(ex)
            End Try
            End Try
        End Using
    End Sub

    Public Overridable Sub JustBeforeSaveTableData()
    End Sub

    Public Overridable Sub JustAfterSaveTableData()
    End Sub

    Public Function GetMainTable() As FENSALIXDataTable
        ' Returns the first table in insert order. The result is Nothing when there are no
        ' tables or the first one is not a FENSALIXDataTable.
        Return TryCast(GetTablesInInsertOrder.FirstOrDefault(), FENSALIXDataTable)
    End Function

    Public Overridable Function GetTablesInInsertOrder() As DataTable()
        Return FENSALIXDataSetLibrary.GetTablesInInsertOrder(Me)
    End Function

    Public Overridable Function GetRelationsInInsertOrder() As DataRelation()
        Return FENSALIXDataSetLibrary.GetRelationsInInsertOrder(Me)
    End Function
    Public Overridable Function GetRelations() As List(Of DataRelation)
        Dim lstRelationList As New List(Of DataRelation)
        For Each Relation As DataRelation In Me.Relations
            lstRelationList.Add(Relation)
        Next
        Return lstRelationList
    End Function
    Public Overridable Function GetRelationChildTableName(rel As DataRelation) As String
        Return (rel.ChildTable.TableName)
    End Function

    Public Property UseBulkInsertSave As Boolean = False
    Protected Overridable Sub SaveTableData(Table As FENSALIXDataTable, RowVersionsToSave As DataRowState)
        If UseBulkInsertSave Then
            SaveTableDataUsingBulkInsert(Table, RowVersionsToSave)
        Else
            Table.TableAdapter.Save(Table, RowVersionsToSave)
        End If
    End Sub

    Protected Overridable Sub SaveTableDataUsingBulkInsert(Table As FENSALIXDataTable, RowVersionsToSave As DataRowState)
        Dim RowsToSave As FENSALIXDataRow() = Table.SelectCCCRows()

        'First delete rows that need to be deleted.

        If RowVersionsToSave = DataRowState.Deleted Then

            ' Delete pass for bulk saves. It applies to each single-column relation where this
            ' table is the child and the child has exactly one primary key column. Database
            ' child rows belonging to the in-memory parents are deleted unless their key is
            ' still held in memory. Example: parent values {10, 11} and in-memory child keys
            ' {1, 2} delete the child rows whose link column is 10 or 11 and whose key is
            ' neither 1 nor 2.
            For Each ChildDataRelation As DataRelation In Relations
                If ChildDataRelation.ChildTable Is Table Then
                    Dim ChildFENSALIXDataTable As FENSALIXDataTable = TryCast(ChildDataRelation.ChildTable, FENSALIXDataTable)
                    Dim ParentFENSALIXDataTable As FENSALIXDataTable = TryCast(ChildDataRelation.ParentTable, FENSALIXDataTable)

                    Dim ChildFENSALIXDataColumn As FENSALIXDataColumn = TryCast(ChildDataRelation.ChildColumns(0), FENSALIXDataColumn)
                    Dim ParentFENSALIXDataColumn As FENSALIXDataColumn = TryCast(ChildDataRelation.ParentColumns(0), FENSALIXDataColumn)

                    If ChildFENSALIXDataTable IsNot Nothing AndAlso ParentFENSALIXDataTable IsNot Nothing AndAlso ChildDataRelation.ParentColumns.Count = 1 AndAlso ChildFENSALIXDataColumn IsNot Nothing AndAlso ParentFENSALIXDataColumn IsNot Nothing Then

                        Dim PKColumns As IEnumerable(Of FENSALIX_DataSource_ColumnRow) = ChildFENSALIXDataTable.DataSourceDefinition.Columns.GetPrimaryKeyColumns()
                        If PKColumns.Count = 1 Then

                            Dim ExistingIDsInChildDB As New List(Of Object)
                            For Each Row As FENSALIXDataRow In ChildFENSALIXDataTable.SelectCCCRows
                                Dim ExistingIDInChildDB As Object = Row.GetItemData(PKColumns(0).DataSourceColumnName)
                                If IsNotBlank(ExistingIDInChildDB) Then
                                    ExistingIDsInChildDB.Add(ExistingIDInChildDB)
                                End If
                            Next

                            Dim ChildIDsTodelete As New List(Of Object)
                            For Each Row As FENSALIXDataRow In ParentFENSALIXDataTable.SelectCCCRows
                                Dim ChildID As Object = Row.GetItemData(ParentFENSALIXDataColumn)
                                If IsNotBlank(ChildID) Then
                                    ChildIDsTodelete.Add(ChildID)
                                End If
                            Next

                            ' When there are no non-blank parent values, no delete is issued.
                            If ChildIDsTodelete.Count > 0 Then
                                Dim DeleteDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ChildFENSALIXDataTable)
                                DeleteDS.Filters.SetColumnFilter(ChildFENSALIXDataColumn, ChildIDsTodelete, FilterOperator.OperatorInList)
                                ' With no in-memory child keys the NotInList filter is left
                                ' out, so every child row of those parents is deleted.
                                If ExistingIDsInChildDB.Count > 0 Then DeleteDS.Filters.SetColumnFilter(PKColumns(0).DataSourceColumnName, Nothing, ExistingIDsInChildDB, FilterOperator.OperatorNotInList)

                                ChildFENSALIXDataTable.TableAdapter.Delete(ChildFENSALIXDataTable, DeleteDS)
                            End If

                        End If
                    End If
                End If
            Next

        Else

            ' For any RowVersionsToSave other than exactly Deleted, every row returned by
            ' SelectFENSALIXRows is sent, not only rows in the requested states.
            If RowsToSave.Count > 0 Then
                'Perform the save
                Table.TableAdapter.BulkInsertOrReplace(Table, RowsToSave, Nothing, Nothing)
            End If

        End If

    End Sub

#End Region

#Region "Load, DONT use LoadChildData, use LoadRelatedChildData instead. LoadRelatedChildData is used to load data for related tables"
    ''' <summary>
    ''' The base does nothing. The reload path of CopyDataForOriginalRow calls it, so overrides
    ''' load child data there.
    ''' </summary>
    Public Overridable Sub LoadChildDataForRow(ParentRow As FENSALIXDataRow)
        ''This method has been left here for compatibility with old code
    End Sub

    Public Sub LoadRelatedChildData(ParentTable As DataTable)

        ' Only direct children of ParentTable are loaded: one level, with no recursion.
        For Each CurRelationship As DataRelation In Relations
            If CurRelationship.ParentTable Is ParentTable Then
                LoadRelatedChildData(CurRelationship)
            End If
        Next
    End Sub

    Public Sub LoadRelatedChildData(Relation As DataRelation, Optional UserProps As FENSALIXUserProps = Nothing)
        LoadRelatedChildData(Relation, Nothing, UserProps)
    End Sub

    Public Sub LoadRelatedChildData(Relation As DataRelation, extraChildTableFilter As FENSALIXDataViewDataSet, Optional UserProps As FENSALIXUserProps = Nothing)
        Dim ChildTable As FENSALIXDataTable = DirectCast(Relation.ChildTable, FENSALIXDataTable)

        ' With no parent rows, nothing is loaded.
        If Relation.ParentTable.Rows.Count > 0 Then
            Dim DataViewForChildTable As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ChildTable)
            AddFilterForRelatedChildData(DataViewForChildTable.Filters, Relation)
            ChildTable.AddColumnsForLoadingRowToEdit(DataViewForChildTable)
            If (extraChildTableFilter IsNot Nothing) Then
                DataViewForChildTable.Filters.ImportFilterRows(
                    extraChildTableFilter.Filters.SelectOrdered(extraChildTableFilter.GetMainDataViewRow()), True, True)
                DataViewForChildTable.SortOrders.ImportSortOrderRows(
                    extraChildTableFilter.SortOrders.SelectOrdered(), True, Nothing)
            End If
            LoadRelatedTableData(ChildTable, DataViewForChildTable, Relation)
        End If
    End Sub

    ''' <summary>
    ''' Deleted ALL related child data in the data set. Can be expensive if there is a lot of data present.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DeleteAllRelatedChildData()
        Dim NewRelations(Relations.Count - 1) As DataRelation
        Relations.CopyTo(NewRelations, 0)
        DeleteRelatedChildData(NewRelations)
    End Sub

    ''' <summary>
    ''' Deleted selected related child relations present in the data set.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DeleteRelatedChildData(ParamArray RelationsToDeleteFrom As DataRelation())
        Using tr As New FENSALIXTransactionScope()
            Dim TablesInInsertOrder() As DataTable = GetTablesInInsertOrder()
            ' Reverse insert order deletes deeper children before their parents.
            For i As Integer = TablesInInsertOrder.Count - 1 To 0 Step -1
                Dim Relation As DataRelation
                For Each Relation In RelationsToDeleteFrom
                    If Relation.ChildTable Is TablesInInsertOrder(i) Then
                        Dim DataTable As FENSALIXDataTable = DirectCast(Relation.ChildTable, FENSALIXDataTable)
                        Dim DS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DataTable)
                        AddFilterForRelatedChildData(DS.Filters, Relation)
                        DataTable.TableAdapter.Delete(DataTable, DS)
                    End If
                Next
            Next
            ' Complete is reached only after every delete has succeeded. Passing no relations
            ' deletes nothing.
            tr.Complete()
        End Using
    End Sub

#End Region

#Region "Loading Related Table Data"
    Public Sub LoadRelatedParentData(ChildTable As DataTable)
        For Each Relation As DataRelation In Relations
            If Relation.ChildTable Is ChildTable Then
                LoadRelatedParentData(Relation)
            End If
        Next
    End Sub

    Public Sub LoadRelatedParentData(Relation As DataRelation, Optional UserProps As FENSALIXUserProps = Nothing)
        Dim ParentTable As FENSALIXDataTable = DirectCast(Relation.ParentTable, FENSALIXDataTable)
        ' Falls back to this dataset's UserProps, which is given to the parent table only when
        ' it has none of its own.
        If UserProps Is Nothing Then UserProps = Me.UserProps
        If ParentTable IsNot Nothing AndAlso ParentTable.UserProps Is Nothing Then ParentTable.UserProps = UserProps

        ' With no child rows, nothing is loaded.
        If Relation.ChildTable.Rows.Count > 0 Then
            Dim DataViewForParentTable As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ParentTable)
            AddFilterForRelatedParentData(DataViewForParentTable.Filters, Relation)
            ParentTable.AddColumnsForLoadingRowToEdit(DataViewForParentTable)
            LoadRelatedTableData(ParentTable, DataViewForParentTable, Relation)
        End If
    End Sub

    Protected Overridable Sub LoadRelatedTableData(Table As FENSALIXDataTable, View As FENSALIXDataViewDataSet, Relation As DataRelation)
        Table.TableAdapter.Load(Table, View)
    End Sub
#End Region

#Region "Methods for filling in gaps in data after being loaded. ie setup defaults and change negative values to null.  Used In NewDataCopy routines"
    Private m_blnAllowDefaultFromMultipleColumnRelations As Boolean
    Public Property AllowDefaultFromMultipleColumnRelations() As Boolean
        Get
            Return m_blnAllowDefaultFromMultipleColumnRelations
        End Get
        Set(ByVal Value As Boolean)
            m_blnAllowDefaultFromMultipleColumnRelations = Value
        End Set
    End Property

    Public Sub EnsureRequiredFieldsAreFilledIn()
        For Each CurTable As DataTable In Tables
            Dim Table As FENSALIXDataTable = TryCast(CurTable, FENSALIXDataTable)
            If Table IsNot Nothing Then
                EnsureRequiredFieldsAreFilledIn(Table)
            End If
        Next
    End Sub

    Protected Sub EnsureRequiredFieldsAreFilledIn(Table As FENSALIXDataTable)
        ' The default row is built once per table and used as the template for every row.
        Dim DefaultRow As FENSALIXDataRow = Table.NewRowWithDefaults()
        'loop through each rows in the table and set empty values to the default if the default creates a non-null value
        Dim DataRows() As DataRow = Table.Select()
        ' Select() skips Deleted rows.
        For Each Row As FENSALIXDataRow In DataRows
            EnsureRequiredFieldsAreFilledIn(Row, DefaultRow)
        Next
    End Sub

    Protected Overridable Sub EnsureRequiredFieldsAreFilledIn(Row As FENSALIXDataRow, RowWithJustDefaultValues As FENSALIXDataRow)
        Dim Table As DataTable = Row.Table

        For Each Column As DataColumn In Table.Columns
            ' Only nulls are filled, and only where the default is not null; existing values
            ' are never overwritten. Example: a null Status with default "Open" becomes
            ' "Open", while a null Notes with no default stays null. Unchanged rows that get
            ' filled become Modified.
            If Row.IsNull(Column) AndAlso RowWithJustDefaultValues.IsNull(Column) = False Then
                Row.Item(Column) = RowWithJustDefaultValues.Item(Column)
            End If
        Next

    End Sub


#End Region

#Region "Find Table by name"

    Public Overridable Function FindBaseTableByDataSourceID(DataSourceID As Guid) As FENSALIXBaseDataTable
        For Each RawTable As DataTable In Me.Tables
            Dim TableToFilterBy As FENSALIXBaseDataTable = TryCast(RawTable, FENSALIXBaseDataTable)
            If TableToFilterBy IsNot Nothing Then
                If TableToFilterBy.DataSourceID = DataSourceID Then Return TableToFilterBy
            End If
        Next
        Return Nothing
    End Function

    Public Overridable Function FindTableByDataSourceID(DataSourceID As Guid) As FENSALIXDataTable
        For Each RawTable As DataTable In Me.Tables
            Dim TableToFilterBy As FENSALIXDataTable = TryCast(RawTable, FENSALIXDataTable)
            If TableToFilterBy IsNot Nothing Then
                If TableToFilterBy.DataSourceID = DataSourceID Then Return TableToFilterBy
            End If
        Next
        Return Nothing
    End Function

    Public Overridable Function FindTableByDataSourceName(DataSourceName As String) As FENSALIXDataTable
        For Each RawTable As DataTable In Me.Tables
            Dim TableToFilterBy As FENSALIXDataTable = TryCast(RawTable, FENSALIXDataTable)
            If TableToFilterBy IsNot Nothing Then
                If String.Equals(TableToFilterBy.DataSourceName, DataSourceName, StringComparison.OrdinalIgnoreCase) Then Return TableToFilterBy
            End If
        Next
        Return Nothing
    End Function

    Public Overridable Function FindTableByTableName(TableName As String) As DataTable
        Dim TableToFindData As DataTable = Nothing
        For Each RawTable As DataTable In Tables
            ' The name match ignores case. The fallback is a public property of exactly that
            ' name whose value is a DataTable. Lookup errors give Nothing.
            If String.Equals(RawTable.TableName, TableName, StringComparison.OrdinalIgnoreCase) Then
                TableToFindData = RawTable
                Exit For
            End If
        Next
        If TableToFindData Is Nothing Then
            'For data set returned from web services
            Try
                Dim ResultProperty As System.Reflection.PropertyInfo = Me.GetType.GetProperty(TableName)
                If ResultProperty IsNot Nothing Then
                    TableToFindData = TryCast(ResultProperty.GetValue(Me), DataTable)
                End If
            Catch ex As Exception
            End Try
        End If
        Return TableToFindData
    End Function

    ''' <summary>
    ''' Override enable constraint checking to also check for errors when enabling constraints
    ''' </summary>
    ''' <remarks>Checks for errors when enabling relatioship constraint checking</remarks>
    Public Shadows Property EnforceConstraints As Boolean
        Get
            Return MyBase.EnforceConstraints
        End Get
        Set(ByVal value As Boolean)
            ' This is Shadows, not Overrides. The wrapper with the broken-rules message is
            ' used only through a FENSALIXDataSet-typed reference. Code that holds the dataset
            ' as a plain DataSet, such as the shared copy helpers, sets the base property
            ' directly.
            Try
                MyBase.EnforceConstraints = value
            Catch ex As ConstraintException
                Dim BrokenRules As FENSALIXBrokenRulesList = FENSALIXDataSetLibrary.GetConstraintExceptionProblems(Me)
                ' The original exception is kept as the inner exception.
                Throw New ConstraintException("Error enabling dataset constraints: " & BrokenRules.SummariseBrokenRules.GetBrokenRulesText, ex)
            Catch ex As Exception
                Throw
            End Try
        End Set
    End Property

#End Region

#Region "Summarise Changes for notification purposes"
    Public Overridable Function SummariseChanges() As String
        Dim Summary As New System.Text.StringBuilder
        For Each CurTable As DataTable In Me.Tables
            Dim Table As FENSALIXDataTable = TryCast(CurTable, FENSALIXDataTable)
            If Table IsNot Nothing Then AddSummaryForDataTableChanges(Summary, Table)
        Next
        Return Summary.ToString()
    End Function
    Public Overridable Sub AddSummaryForDataTableChanges(sb As System.Text.StringBuilder, Table As FENSALIXDataTable)
        CheckNotNothing(sb, "StringBuilder")
        CheckNotNothing(Table, "Table")

        Table.AddSummaryForDataTableChanges(sb)
    End Sub
#End Region

    Public Overridable Function GetChildTables(ParentTable As FENSALIXDataTable) As FENSALIXDataTable()
        Dim lstTables As New List(Of FENSALIXDataTable)
        Dim foundParent As Boolean = False
        For Each rel As DataRelation In GetRelationsInInsertOrder()
            If rel.ParentTable.TableName = ParentTable.TableName OrElse foundParent Then
                Dim ChildTable As FENSALIXDataTable = TryCast(rel.ChildTable, FENSALIXDataTable)
                If ChildTable IsNot Nothing AndAlso ChildTable IsNot ParentTable Then lstTables.Add(ChildTable)
            End If
        Next
        Return lstTables.ToArray
    End Function

    Public Overridable Function GetParentTables(ChildTable As FENSALIXDataTable) As FENSALIXDataTable()
        Dim lstTables As New List(Of FENSALIXDataTable)
        Dim foundParent As Boolean = False
        For Each rel As DataRelation In GetRelationsInInsertOrder()
            If rel.ChildTable.TableName = ChildTable.TableName OrElse foundParent Then
                Dim ChildTable2 As FENSALIXDataTable = TryCast(rel.ParentTable, FENSALIXDataTable)
                If ChildTable2 IsNot Nothing AndAlso ChildTable2 IsNot ChildTable Then lstTables.Add(ChildTable2)
            End If
        Next
        Return lstTables.ToArray
    End Function

    Public Overridable Function GetTables() As FENSALIXDataTable()
        Dim lstTables As New List(Of FENSALIXDataTable)
        For Each CurTable In Tables
            Dim NewTable As FENSALIXDataTable = TryCast(CurTable, FENSALIXDataTable)
            If NewTable IsNot Nothing Then
                lstTables.Add(NewTable)
            End If
        Next
        Return lstTables.ToArray
    End Function

    Public Sub EnsureFENSALIXColumnsAreAdded()
        For Each Table As FENSALIXDataTable In GetTables()
            Table.EnsureCCCColumnsAreAdded()
        Next
    End Sub

    Public Property AddChildDataInsideParentJsonRow As Boolean = True

    Public Property HTTPMethod As HTTPMethods = HTTPMethods.HTTPGet

    Private m_UserProps As FENSALIXUserProps
    ''' <summary>
    ''' Returns a value if the UserProps object is set.
    ''' Otherwise will use UserPropsHolder on CurrentUserProps object to see if user information has been set for the dataset
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UserProps() As FENSALIXUserProps Implements ICCCUserProps.UserProps
        Get
            Dim UtilityUserProps As FENSALIXUserProps = Nothing
            ' When nothing is set on the dataset, each read falls back to the current holder.
            ' Setting Nothing restores that fallback, and the result can change between reads.
            If m_UserProps IsNot Nothing Then
                UtilityUserProps = m_UserProps
            End If

            If UtilityUserProps Is Nothing AndAlso FENSALIXUserPropsHolder.CurrentUserProps IsNot Nothing Then
                UtilityUserProps = FENSALIXUserPropsHolder.CurrentUserProps
            End If

            Return UtilityUserProps
        End Get
        Set(ByVal value As FENSALIXUserProps)
            m_UserProps = value
        End Set
    End Property

    Public Function GetCurrentUserName() As String
        Return FENSALIXAuthenticationLibrary.GetCurrentUserName(Me.UserProps)
    End Function

    Public Function GetCurrentSystemUserID(Optional AllowCachingOfUserRow As Boolean = True) As Guid?
        'Assume that this is called when current system user is only from current user props (important for services as can be used to get userprops of longer running processes)
        Dim UtilityUserProps As FENSALIXUserProps = Me.UserProps
        If UtilityUserProps IsNot Nothing Then
            If UtilityUserProps.SystemUserID IsNot Nothing Then
                Return UtilityUserProps.SystemUserID
            End If
        End If

        Return FENSALIX_SystemUserDataTable.CurrentSystemUserID(AllowCachingOfUserRow)
    End Function
End Class
