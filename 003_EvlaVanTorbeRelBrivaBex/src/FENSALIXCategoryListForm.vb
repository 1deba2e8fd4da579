' Shows the categories of one data source in a checkable grid, and either applies the user's check
' changes to a set of data rows or hands back the checked categories as a CSV string.
' InitialiseWithRows or InitialiseWithString picks the mode and calls LoadGrid, which filters,
' sorts and loads the category table and waits for the data. When the form is shown, rows named in
' the effective CSV are checked and their starting states are recorded in
' m_clnOriginalCategoryState. btnOK_Click compares the grid against that record to add or remove
' categories on each row, while string-mode callers read CategoryCSV. Check marks survive grid
' reloads through a name cache, and categories added in a details form are checked when that form
' closes.
Option Explicit On
Option Strict Off

Imports System
Imports System.Collections.Generic
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXCategoryListForm
    ''' <summary>
    ''' Set only at the end of LoadGrid, and later passed to each details form so that it works
    ''' against the same data source.
    ''' </summary>
    Private m_LimitToDataSourceID As Guid
    ''' <summary>
    ''' Row mode when set; InitialiseWithString clears it, so this field and m_strCSVCategoryList
    ''' decide which mode btnOK_Click and GetEffectiveCategoryCSV follow.
    ''' </summary>
    Private m_SelectedRows() As FENSALIXDataRow = Nothing
    Private m_strCSVCategoryList As String = Nothing

    ''' <summary>
    ''' Maps category ID to whether that category was checked when the form was shown; IDs with no
    ''' entry count as unchecked in btnOK_Click.
    ''' </summary>
    Private m_clnOriginalCategoryState As New Dictionary(Of Guid, Boolean)

    ''' <summary>
    ''' Starts True, so closing the form any way except OK reports a cancel; only btnOK_Click sets
    ''' it to False.
    ''' </summary>
    Private m_blnFormCancelled As Boolean = True

    ''' <summary>
    ''' Class Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Falls back to the plain caption when FindDataSource returns Nothing.
    ''' </summary>
    Private Sub UpdateCaption(ByVal DataSourceID As Guid)
        Dim objDataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(DataSourceID)
        If objDataSource IsNot Nothing Then
            Me.Text = String.Format("Categories for {0}", objDataSource.DataSourceRow.Caption)
        Else
            Me.Text = "Categories"
        End If
    End Sub

    ''' <summary>
    ''' The array must be non-null and non-empty and contain no Nothing element; the per-element
    ''' check runs after the caption update but before any field changes.
    ''' </summary>
    Public Sub InitialiseWithRows(ByVal SelectedRows() As FENSALIXDataRow, ByVal LimitToDataSourceID As Guid)
        FENSALIXCheck.CheckNotNothing(SelectedRows, "SelectedRows")
        FENSALIXCheck.CheckCondition(SelectedRows.Length > 0, "No rows specified")

        UpdateCaption(LimitToDataSourceID)

        For Each objDataRow As FENSALIXDataRow In SelectedRows
            FENSALIXCheck.CheckCondition(objDataRow IsNot Nothing, "At least 1 rows was Nothing")
        Next

        ' Re-initialising an already used form resets it to cancelled until OK is pressed again.
        m_blnFormCancelled = True

        m_SelectedRows = SelectedRows
        m_strCSVCategoryList = Nothing

        Me.LoadGrid(LimitToDataSourceID)

    End Sub

    ''' <summary>
    ''' strCategories may be Nothing; GetEffectiveCategoryCSV turns that into "" on use.
    ''' </summary>
    Public Sub InitialiseWithString(ByVal strCategories As String, ByVal LimitToDataSourceID As Guid)
        UpdateCaption(LimitToDataSourceID)

        m_blnFormCancelled = True

        m_SelectedRows = Nothing
        m_strCSVCategoryList = strCategories

        Me.LoadGrid(LimitToDataSourceID)
    End Sub

    Private Sub LoadGrid(ByVal LimitToDataSourceID As Guid)

        Me.grdCategories.DeleteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXCategoryDeleteCommand)(Me)


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '' GRID SETUP
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        
        Dim objTable As FENSALIX_CategoryDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_CategoryDataTable)(Me)

        ' The list view adds the table's DB columns, makes sure the category column is selected,
        ' sorts it ascending, and keeps only rows whose DataSourceID equals the given ID.
        Dim objCategoryListDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objTable)
        objCategoryListDataView.Columns.AddDBColumns(False, False)
        objCategoryListDataView.Columns.EnsureColumnsAreSelected(True, False, objTable.CategoryColumn)
        objCategoryListDataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, objTable.CategoryColumn)

        objCategoryListDataView.Filters.AddRow(LogicAndOr.[And], objTable.DataSourceIDColumn, FilterOperator.OperatorEquals, LimitToDataSourceID, False)

        ' This second view acts only as a row condition for the format below: rows whose
        ' IsTemporary is True are drawn in gray text.
        Dim objIsTemporaryDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objTable)
        objIsTemporaryDataView.Filters.SetColumnFilter(objTable.IsTemporaryColumn, True, FilterOperator.OperatorEquals)

        '' Set formating
        objCategoryListDataView.Formats.AddRow(Color.Transparent, SystemColors.GrayText, False, False, False, objIsTemporaryDataView)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '' LOAD GRID
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        objTable.CategoryCSV = Me.GetEffectiveCategoryCSV
        ' In row mode the CSV handed to the table is derived from the selected rows at this point,
        ' because the mode fields are set before LoadGrid is called.
        objTable.LimitToDataSourceID = LimitToDataSourceID

        objTable.TableAdapter.Load(objTable, objCategoryListDataView)

        '' Set the data source and setup the grid
        Me.grdCategories.SetDataSource(objTable, objCategoryListDataView)
        Me.grdCategories.EnsureGridIsSetup(True)

        '' Wait for the data to load.  This guarantees that by the time this method
        '' exits, all the rows will have been loaded into the table adapter.
        Me.grdCategories.WaitForDataToLoad()

        ' Stored only after loading finishes, for use by grdCategories_CreateDetailsForm.
        m_LimitToDataSourceID = LimitToDataSourceID
    End Sub

    ''' <summary>
    ''' Rebuilds the record of starting states with every loaded category set to False;
    ''' InitialiseCheckedCategories then flips the matches to True.
    ''' </summary>
    Private Sub InitialiseOriginalCategoryStates()
        m_clnOriginalCategoryState.Clear()
        ' Any exception silently ends the filling and keeps the entries added so far; the
        ' ContainsKey guards elsewhere treat missing IDs as unchecked.
        Try
            ' Pre-populate dictionary with all categories set to false
            If Me.grdCategories.DataTable IsNot Nothing Then
                For Each objCategoryRow As FENSALIX_CategoryRow In CType(Me.grdCategories.DataTable, FENSALIX_CategoryDataTable)
                    m_clnOriginalCategoryState.Add(objCategoryRow.CategoryID.Value, False)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' In string mode this returns the stored string. With one selected row it returns that row's
    ''' category text, or "" when the value is null. With several rows it returns the first row's
    ''' text only if every row's text matches it ignoring case, otherwise "". For example, "a,b" and
    ''' "A,B" give "a,b", while "a,b" and "b,a" give "" because whole strings are compared.
    ''' </summary>
    Private Function GetEffectiveCategoryCSV() As String
        Dim strEffectiveCategoryCSV As String = m_strCSVCategoryList

        If m_SelectedRows IsNot Nothing AndAlso m_SelectedRows.Length > 0 Then
            If m_SelectedRows.Length = 1 Then
                If m_SelectedRows(0).IsNull(FENSALIXDataTable.CategoryColumnName) = False Then
                    strEffectiveCategoryCSV = CType(m_SelectedRows(0).Item(FENSALIXDataTable.CategoryColumnName), String)
                Else
                    strEffectiveCategoryCSV = ""
                End If
            Else

                Dim clnAppearCount As New Dictionary(Of String, Integer)
                ' A null category is read as "", so a null row and an empty row count as equal.
                Dim blnAllRecordsSelected As Boolean = False
                Dim strCategory As String = ""
                If m_SelectedRows(0).IsNull(FENSALIXDataTable.CategoryColumnName) = False Then
                    strCategory = CType(m_SelectedRows(0).Item(FENSALIXDataTable.CategoryColumnName), String)
                End If
                blnAllRecordsSelected = True
                For i1 = 1 To m_SelectedRows.Length - 1
                    Dim strCurrentCategory As String = ""
                    If m_SelectedRows(i1).IsNull(FENSALIXDataTable.CategoryColumnName) = False Then
                        strCurrentCategory = CType(m_SelectedRows(i1).Item(FENSALIXDataTable.CategoryColumnName), String)
                    End If
                    If String.Equals(strCategory, strCurrentCategory, StringComparison.OrdinalIgnoreCase) = False Then
                        blnAllRecordsSelected = False
                        Exit For
                    End If
                Next
                If blnAllRecordsSelected Then
                    strEffectiveCategoryCSV = strCategory
                Else
                    strEffectiveCategoryCSV = ""
                End If

            End If
        End If

        ' Len of Nothing is 0, so a Nothing result becomes "".
        GetEffectiveCategoryCSV = CStr(IIf(Len(strEffectiveCategoryCSV) > 0, strEffectiveCategoryCSV, ""))
    End Function

    ''' <summary>
    ''' The list is lowercased and wrapped in commas, so "Red,Blue" becomes ",red,blue," and an
    ''' empty list becomes ",". Each category is then matched as ",name,", so a category "re" looks
    ''' for ",re," and does not match "red".
    ''' </summary>
    Private Sub InitialiseCheckedCategories()
        Dim strCSVCategoryList As String = LCase(Me.GetEffectiveCategoryCSV)
        If Not strCSVCategoryList.StartsWith(",") Then
            strCSVCategoryList = "," & strCSVCategoryList
        End If
        If Not strCSVCategoryList.EndsWith(",") Then
            strCSVCategoryList &= ","
        End If

        '' Standardise the category list
        Me.grdCategories.CheckOrUncheckAllRows(False)
        ' All checks are cleared before the states are rebuilt, so the recorded True values match
        ' exactly the checks set in this loop.
        Me.InitialiseOriginalCategoryStates()

        ' Select with no filter returns every row of the grid's table.
        For Each objDataRow As System.Data.DataRow In Me.grdCategories.DataTable.Select
            Dim objCategoryRow As FENSALIX_CategoryRow = CType(objDataRow, FENSALIX_CategoryRow)
            Dim strCategoryName As String = objCategoryRow.Category
            ' Surround strCategoryName with commas to avoid matching categories which
            ' merely contain strCategoryName as a substring.
            If strCSVCategoryList.Contains("," & LCase(strCategoryName) & ",") Then
                Me.grdCategories.CheckRow(objCategoryRow)
                ' Guards against IDs that were never added because the filling stopped early.
                If m_clnOriginalCategoryState.ContainsKey(objCategoryRow.CategoryID.Value) Then
                    m_clnOriginalCategoryState.Item(objCategoryRow.CategoryID.Value) = True
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs after LoadGrid has waited for the data, so the rows to check already exist.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)

        Me.InitialiseCheckedCategories()

    End Sub

    ''' <summary>
    ''' Each details form is given this form and the data source ID stored by LoadGrid.
    ''' </summary>
    Private Sub grdCategories_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdCategories.CreateDetailsForm
        Dim objDetailsForm As FENSALIXCategoryDetailsForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXCategoryDetailsForm)(Me)
        objDetailsForm.Initialise(Me, m_LimitToDataSourceID)
        e.DetailsForm = objDetailsForm
    End Sub

    Public ReadOnly Property FormCancelled() As Boolean
        Get
            FormCancelled = CBool(IIf(m_blnFormCancelled, True, False))
        End Get
    End Property

    ''' <summary>
    ''' Setting the flag again keeps the result cancelled even if the form had been re-initialised.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_blnFormCancelled = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' In row mode only changed checks are applied. For each selected row and each category, a
    ''' check added since the form was shown calls AddCategory, a check removed calls
    ''' RemoveCategory, and an unchanged check does nothing. For example, with rows "a" and "a,b"
    ''' the effective CSV is "", so all categories start unchecked; checking "c" adds c to both rows
    ''' and leaves a and b untouched.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' If the form was initialised with a set of rows, then assign/remove the
        ' categories from the rows
        If m_SelectedRows IsNot Nothing Then
            Dim objFormatter As FENSALIXCategoryFormatter = FENSALIXObjectFactory.CreateObject(Of FENSALIXCategoryFormatter)(Me)
            For Each objDataRow As FENSALIXDataRow In m_SelectedRows
                ' The same formatter is re-bound to each row's category column before that row's
                ' changes are applied.
                objFormatter.Initialise(objDataRow, FENSALIXDataTable.CategoryColumnName)
                For Each objCategoryRow As FENSALIX_CategoryRow In Me.grdCategories.AllRows
                    Dim boolCurrentIsChecked As Boolean = Me.grdCategories.IsRowChecked(objCategoryRow)
                    Dim boolOriginalIsChecked As Boolean
                    If m_clnOriginalCategoryState.ContainsKey(objCategoryRow.CategoryID.Value) Then
                        boolOriginalIsChecked = m_clnOriginalCategoryState.Item(objCategoryRow.CategoryID.Value)
                    Else
                        boolOriginalIsChecked = False
                    End If
                    Dim boolCheckWasAdded As Boolean = False
                    Dim boolCheckWasRemoved As Boolean = False
                    If boolOriginalIsChecked = boolCurrentIsChecked Then
                        ''DO NOTHING
                    Else
                        If boolCurrentIsChecked Then
                            boolCheckWasAdded = True
                        Else
                            boolCheckWasRemoved = True
                        End If
                    End If
                    If boolCheckWasAdded Then
                        objFormatter.AddCategory(objCategoryRow.Category)
                    ElseIf boolCheckWasRemoved Then
                        objFormatter.RemoveCategory(objCategoryRow.Category)
                    End If
                Next
            Next
        End If

        ' In string mode nothing is written here; the caller reads CategoryCSV after the form
        ' closes.
        m_blnFormCancelled = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Built from the rows checked at the time of reading, so it reflects the grid even without OK;
    ''' rows that are not category rows are skipped by the TryCast.
    ''' </summary>
    ReadOnly Property CategoryCSV() As String
        Get
            Dim lstCategories As New List(Of FENSALIX_CategoryRow)
            For Each objDataRow As FENSALIXDataRow In Me.grdCategories.CheckedRows
                Dim objCategoryRow As FENSALIX_CategoryRow = TryCast(objDataRow, FENSALIX_CategoryRow)
                If objCategoryRow IsNot Nothing Then
                    lstCategories.Add(objCategoryRow)
                End If
            Next
            CategoryCSV = FENSALIXCategoryFormatter.ReformatCategoryStringFromRows(lstCategories.ToArray)
        End Get
    End Property

    ''' <summary>
    ''' Names of the checked categories, captured before a grid reload and reapplied after it by
    ''' name.
    ''' </summary>
    Private m_lstCheckedItemsCategoryNameCache As New List(Of String)
    ''' <summary>
    ''' The list is cleared first, so each reload restores only the checks present when that load
    ''' began.
    ''' </summary>
    Private Sub grdCategories_DataLoading(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles grdCategories.DataLoading
        m_lstCheckedItemsCategoryNameCache.Clear()
        For Each objRow As FENSALIX_CategoryRow In Me.grdCategories.CheckedRows
            m_lstCheckedItemsCategoryNameCache.Add(objRow.Category)
        Next
    End Sub

    ''' <summary>
    ''' A cached name is re-checked only when FindByCategoryName returns exactly one row; names with
    ''' no match or several matches are dropped. The cache is cleared afterwards.
    ''' </summary>
    Private Sub grdCategories_GridRefreshed(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCategories.GridLoaded
        Dim objTable As FENSALIX_CategoryDataTable = CType(Me.grdCategories.DataTable, FENSALIX_CategoryDataTable)

        For Each strCategoryName As String In m_lstCheckedItemsCategoryNameCache
            Dim aobjCategoryRows() As FENSALIX_CategoryRow = objTable.FindByCategoryName(strCategoryName)
            If aobjCategoryRows IsNot Nothing AndAlso aobjCategoryRows.Length = 1 Then
                Me.grdCategories.CheckRow(aobjCategoryRows(0))
            End If
        Next
        m_lstCheckedItemsCategoryNameCache.Clear()
    End Sub

#Region "Add Category Workaround"

    ' This list stores the category names which should be checked in the grid
    ' after a FENSALIXCategoryDetailsForm is closed, so that the categories just added
    ' through the FENSALIXCategoryDetailsForm are checked in the grid once the
    ' child form has closed (see OnChildFormClosed).
    Private m_lstCategoriesToCheckAfterDetailsFormCloses As New List(Of String)

    ''' <summary>
    ''' Friend members let other code in the assembly queue names while a details form is open.
    ''' </summary>
    Friend Sub ClearCategoriesToCheckAfterDetailsFormCloses()
        m_lstCategoriesToCheckAfterDetailsFormCloses.Clear()
    End Sub

    Friend Sub AddCategoryToCheckAfterDetailsFormCloses(ByVal strCategoryName As String)
        m_lstCategoriesToCheckAfterDetailsFormCloses.Add(strCategoryName)
    End Sub

    ''' <summary>
    ''' Each queued name found exactly once is checked and also added to the name cache, so
    ''' GridLoaded reapplies it. The queue is cleared even for names that were not found.
    ''' </summary>
    Private Sub CheckCategoriesAfterDetailsFormCloses()
        Dim objTable As FENSALIX_CategoryDataTable = CType(Me.grdCategories.DataTable, FENSALIX_CategoryDataTable)

        For Each strCategoryName As String In m_lstCategoriesToCheckAfterDetailsFormCloses
            Dim aobjRows() As FENSALIX_CategoryRow = objTable.FindByCategoryName(strCategoryName)
            If aobjRows IsNot Nothing AndAlso aobjRows.Length = 1 Then
                Me.grdCategories.CheckRow(aobjRows(0))
                m_lstCheckedItemsCategoryNameCache.Add(strCategoryName)
            End If
        Next

        ClearCategoriesToCheckAfterDetailsFormCloses()
    End Sub

    ''' <summary>
    ''' Called when a child form of <see cref="FENSALIXCategoryListForm"/> has closed.
    ''' </summary>
    ''' <param name="sender">child form that has closed</param>
    ''' <param name="e">arguments pertaining to this event</param>
    Protected Overrides Sub OnChildFormClosed(ByVal sender As Object, ByVal e As FENSALIXFormClosedEventArgs)
        MyBase.OnChildFormClosed(sender, e)
        ' Only details forms, or types inherited from them, trigger the deferred checks; other
        ' child forms leave the queue untouched.
        If FENSALIXTypeLibrary.IsSameOrInheritedFrom(sender.GetType, GetType(FENSALIXCategoryDetailsForm)) Then
            Me.CheckCategoriesAfterDetailsFormCloses()
        End If
    End Sub

#End Region

End Class
