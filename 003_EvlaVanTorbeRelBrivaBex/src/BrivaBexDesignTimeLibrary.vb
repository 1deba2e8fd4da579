' Design-time helpers that work out which data sources and data sets a details form, user control,
' table or bound control uses, and build the lookups that list them. Names are collected from
' generic type arguments, data bindings, a FENSALIXField's ColumnNameForBinding or a line of
' source text. Every name passes through EnsureIsDataSourceName, so the different sources yield
' names in one form. GetDataSources gathers candidates through AddDataSourceName, and that list
' can then go to GetDataSourcesData to build a filtered lookup. The only shared state is the
' cached IsCAFApp result.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Reflection
Imports System.IO
Imports System.ComponentModel

''' <summary>
''' All members are Shared, so the class is used as a static library and its helpers need no
''' instance.
''' </summary>
Public Class BrivaBexDesignTimeLibrary
    Inherits CCCbaseDataLibrary(Of BrivaBexDesignTimeLibrary)

#Region " Fields "

    ''' <summary>
    ''' Nothing means IsCAFApp has not been worked out yet; after the first read it holds True or
    ''' False for the life of the process.
    ''' </summary>
    Shared m_IsCAFApp As Boolean?
    Shared m_blnHasBeenInitialised As Boolean = False

#End Region

#Region " Class Methods "

    ''' <summary>
    ''' Returns the first referenced assembly whose simple name ends in "Business", ignoring case,
    ''' loading it on the way; returns Nothing when no reference matches.
    ''' </summary>
    Private Shared Function FindBusinessAssembly(ByVal WinUIAssembly As Assembly) As Assembly

        Dim assemblyReturn As Assembly = Nothing
        For Each assemblyName As AssemblyName In WinUIAssembly.GetReferencedAssemblies
            If assemblyName.Name.EndsWith("Business", StringComparison.OrdinalIgnoreCase) Then
                assemblyReturn = Assembly.Load(assemblyName)
                Exit For
            End If
        Next

        Return assemblyReturn
    End Function

    ''' <summary>
    ''' Only DataSourceName is filled, from the table's name; DataSetName stays Nothing for this
    ''' overload.
    ''' </summary>
    Public Shared Function GetDataSourceProperties(ByVal context As ITypeDescriptorContext, ByVal Table As FENSALIXDataTable) As FENSALIXDataSourceProperties
        Dim props As New FENSALIXDataSourceProperties
        props.DataSourceName = EnsureIsDataSourceName(Table.TableName)
        Return props
    End Function

    ''' <summary>
    ''' Looks for the line holding the CCCbaseDetailsForm(Of ...) text in the file named by strLine,
    ''' then in the matching .Designer.vb file, and reads the two generic arguments from it. If no
    ''' line is found, or it does not split into exactly two arguments, both properties stay
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetDataSourceProperties(ByVal context As ITypeDescriptorContext, ByVal DetailsForm As Global.EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm) As FENSALIXDataSourceProperties

        Dim props As New FENSALIXDataSourceProperties
        Dim strLine As String = ""
        Dim strStartOfLine As String = "CCCbaseDetailsForm(Of"
        Dim strFoundLine As String = FindLine(strLine, strStartOfLine)
        If Len(strFoundLine) = 0 Then
            ' Turns a name such as Form1.vb into Form1.Designer.vb; every ".vb" in the path is
            ' replaced.
            strLine = strLine.Replace(".vb", ".Designer.vb")
            strFoundLine = FindLine(strLine, strStartOfLine)
        End If
        If Len(strFoundLine) > 0 Then
            Dim intIndex As Integer = strFoundLine.IndexOf(strStartOfLine)
            ' A marker at column 0 is not accepted, in line with FindLine, which only returns
            ' lines where the text starts after the first character.
            If intIndex > 0 Then
                intIndex += Len(strStartOfLine)
                ' The argument text runs from just after "(Of" to the first ")" after it, so the
                ' closing parenthesis must be on the same line; otherwise the length is negative
                ' and Substring throws.
                Dim intTextLength As Integer = strFoundLine.IndexOf(")", intIndex) - intIndex
                ' For "Inherits CCCbaseDetailsForm(Of App.CustomerDataTable, App.SalesDataSet)"
                ' this gives " App.CustomerDataTable" and " App.SalesDataSet", each still carrying
                ' its leading space.
                Dim aryresult() As String = strFoundLine.Substring(intIndex, intTextLength).Split(",")
                If aryresult.Length = 2 Then
                    ' this code only handles one booby trap. i would need to do more if the code has a second compound generic
                    Dim strDataObjectName As String = aryresult(0)
                    ' Trims the text and drops the namespace, so " App.CustomerDataTable" becomes
                    ' "CustomerDataTable"; EnsureIsDataSourceName then strips it to "Customer"
                    ' before the SQL name conversion.
                    strDataObjectName = EnsureHasNoNamespace(strDataObjectName)
                    props.DataSourceName = EnsureIsDataSourceName(strDataObjectName)
                    Dim strDataSetName As String = aryresult(1)
                    ' The data set name only loses its namespace and is not normalised, so
                    ' "SalesDataSet" is kept as is.
                    strDataSetName = EnsureHasNoNamespace(strDataSetName)
                    props.DataSetName = strDataSetName
                End If
            End If
        End If
        Return props

    End Function

    ''' <summary>
    ''' Same parsing as the CCCbaseDetailsForm overload, but it looks for the
    ''' CCCbaseDetailsFormUserControl(Of ...) text instead.
    ''' </summary>
    Public Shared Function GetDataSourceProperties(ByVal context As ITypeDescriptorContext, ByVal DetailsFormControl As Global.EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsFormUserControl) As FENSALIXDataSourceProperties

        Dim props As New FENSALIXDataSourceProperties
        Dim strLine As String = ""
        Dim strStartOfLine As String = "CCCbaseDetailsFormUserControl(Of"
        Dim strFoundLine As String = FindLine(strLine, strStartOfLine)
        If Len(strFoundLine) = 0 Then
            strLine = strLine.Replace(".vb", ".Designer.vb")
            strFoundLine = FindLine(strLine, strStartOfLine)
        End If
        If Len(strFoundLine) > 0 Then
            Dim intIndex As Integer = strFoundLine.IndexOf(strStartOfLine)
            If intIndex > 0 Then
                intIndex += Len(strStartOfLine)
                Dim intTextLength As Integer = strFoundLine.IndexOf(")", intIndex) - intIndex
                Dim aryresult() As String = strFoundLine.Substring(intIndex, intTextLength).Split(",")
                If aryresult.Length = 2 Then
                    ' this code only handles one booby trap. i would need to do more if the code has a second compound generic
                    Dim strDataObjectName As String = aryresult(0)
                    strDataObjectName = EnsureHasNoNamespace(strDataObjectName)
                    props.DataSourceName = EnsureIsDataSourceName(strDataObjectName)
                    Dim strDataSetName As String = aryresult(1)
                    strDataSetName = EnsureHasNoNamespace(strDataSetName)
                    props.DataSetName = strDataSetName
                End If
            End If
        End If
        Return props

    End Function

    ''' <summary>
    ''' Returns the first line of the file that contains StringToFind after its first character, or
    ''' Nothing when the file does not exist or no line matches.
    ''' </summary>
    Private Shared Function FindLine(ByVal FilePath As String, ByVal StringToFind As String) As String

        If System.IO.File.Exists(FilePath) Then
            ' The file is opened with read sharing, so it can be read while another process has it
            ' open for reading.
            Dim fstream As New FileStream(FilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
            Using fReader As System.IO.StreamReader = New StreamReader(fstream)
                Dim strLine As String = fReader.ReadLine()
                Do Until strLine Is Nothing
                    If strLine.IndexOf(StringToFind) > 0 Then
                        ' Returning inside the Using block still disposes the reader, which also
                        ' closes the underlying stream.
                        Return strLine
                    End If
                    strLine = fReader.ReadLine
                Loop
            End Using
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a list of candidate data source names, each normalised and with no duplicates. They
    ''' come from the form's generic arguments, the form properties, the optional field's binding
    ''' and a comma-separated table list, in that order, and the form's own name is used only when
    ''' all of these give nothing.
    ''' </summary>
    Public Shared Function GetDataSources(ByVal DetailsForm As Global.EvlaVan.TorbeRel.BrivaBex.CCCbaseDetailsForm, ByVal DetailsFormProperties As FENSALIXDataSourceProperties, ByVal OptionalField As FENSALIXField, ByVal strDataTables As String) As List(Of String)

        Dim DataSources As New List(Of String)
        If DetailsForm IsNot Nothing Then
            Dim theGenericTypes() As System.Type = DetailsForm.GetType.GetGenericArguments
            ' A form class that is not generic itself but inherits a generic base takes its
            ' arguments from the base type instead.
            If theGenericTypes.Length = 0 Then
                theGenericTypes = DetailsForm.GetType.BaseType.GetGenericArguments
            End If
            If theGenericTypes.Length = 2 Then
                ' The first generic argument is the data object type; its name is normalised, so
                ' CustomerDataTable is added as Customer.
                Dim strDataSourceName As String = theGenericTypes(0).Name
                AddDataSourceName(DataSources, strDataSourceName)

                ' The second generic argument is the data set type; it is built with its
                ' parameterless constructor only to list the names of its tables.
                Dim thedataSet As System.Data.DataSet = TryCast(theGenericTypes(1).GetConstructor(System.Type.EmptyTypes).Invoke(New Object() {}), System.Data.DataSet)
                ' check each of the tables underneath  the datasource

                For Each dt As DataTable In thedataSet.Tables
                    AddDataSourceName(DataSources, dt.TableName)
                Next

            End If
        End If

        If DetailsFormProperties IsNot Nothing AndAlso Len(DetailsFormProperties.DataSourceName) > 0 Then
            AddDataSourceName(DataSources, DetailsFormProperties.DataSourceName)
        End If
        If OptionalField IsNot Nothing Then
            ' we have a FENSALIXField, check if we have a data binding
            Dim strDataSourceName As String = FindDataSourceName(OptionalField, Nothing)
            If Len(strDataSourceName) > 0 Then
                AddDataSourceName(DataSources, strDataSourceName)
            End If
        End If
        If Len(strDataTables) > 0 Then
            ' Items are split on commas only, so each piece is passed to AddDataSourceName as
            ' written.
            Dim aryTables() As String = strDataTables.Split(",")
            For Each strDataTable As String In aryTables
                AddDataSourceName(DataSources, strDataTable)
            Next
        End If

        ' The fallback skips the base class name itself; for a form named CustomerDetailsForm,
        ' normalisation strips the suffix and "Customer" is added.
        If DataSources.Count = 0 AndAlso DetailsForm IsNot Nothing AndAlso DetailsForm.Name <> "CCCbaseDetailsForm" AndAlso DetailsForm.Name.EndsWith("DetailsForm", StringComparison.OrdinalIgnoreCase) Then
            AddDataSourceName(DataSources, DetailsForm.Name)
        End If
        Return DataSources
    End Function

    ''' <summary>
    ''' The binding's value binding is used if FENSALIXFormLibrary finds one, otherwise the
    ''' control's only binding when it has exactly one. The name comes from the binding source's
    ''' Type, or, when there is no binding, from the table part of a FENSALIXField's
    ''' ColumnNameForBinding. DefaultDataSourceName is used only when neither gives a name.
    ''' </summary>
    Public Shared Function FindDataSourceName(ByVal ctl As Control, ByVal DefaultDataSourceName As String) As String

        Dim strDataSourceName As String = Nothing
        Dim b As Binding = FENSALIXFormLibrary.FindValueDataBinding(ctl)
        If b Is Nothing AndAlso ctl.DataBindings.Count = 1 Then
            b = ctl.DataBindings(0)
        End If
        If b IsNot Nothing Then
            Dim bs As BindingSource = TryCast(b.DataSource, BindingSource)
            If bs IsNot Nothing Then
                Dim theDataSourceType As System.Type = TryCast(bs.DataSource, System.Type)
                If theDataSourceType IsNot Nothing Then
                    ' Keeps the last dotted segment of the type's full name, so
                    ' App.Data.CustomerDataTable gives CustomerDataTable.
                    Dim strNames() As String = theDataSourceType.ToString.Split(".")
                    If strNames.Length > 0 Then
                        strDataSourceName = strNames(strNames.Length - 1)
                    End If
                End If
            End If
        Else
            ' no data binding. we can get a value from the columnNameForBinding if we have a FENSALIXField
            Dim field As FENSALIXField = TryCast(ctl, FENSALIXField)
            If field IsNot Nothing Then
                ' When a binding exists, this branch is never reached, even if the binding gave no
                ' name; the default is used in that case.
                strDataSourceName = GetTableName(field.ColumnNameForBinding)
            End If
        End If
        If Len(strDataSourceName) = 0 Then
            strDataSourceName = DefaultDataSourceName
        End If
        strDataSourceName = EnsureIsDataSourceName(strDataSourceName)
        Return strDataSourceName
    End Function

    ''' <summary>
    ''' Uses the same binding search as FindDataSourceName and returns the binding's field, or the
    ''' column part of ColumnNameForBinding when there is no binding.
    ''' </summary>
    Public Shared Function FindBoundDataSourceColumnName(ByVal ctl As Control) As String

        Dim strDataSourceColumnName As String = Nothing
        Dim b As Binding = FENSALIXFormLibrary.FindValueDataBinding(ctl)
        If b Is Nothing AndAlso ctl.DataBindings.Count = 1 Then
            b = ctl.DataBindings(0)
        End If
        If b IsNot Nothing Then
            strDataSourceColumnName = b.BindingMemberInfo.BindingField
        Else
            ' no data binding. we can get a value from the columnNameForBinding if we have a FENSALIXField
            Dim field As FENSALIXField = TryCast(ctl, FENSALIXField)
            If field IsNot Nothing Then
                strDataSourceColumnName = GetColumnName(field.ColumnNameForBinding)
            End If
        End If

        ' The column name goes through the same normalisation as table names, so any DataTable,
        ' Row or DetailsForm text in it is stripped too.
        strDataSourceColumnName = EnsureIsDataSourceName(strDataSourceColumnName)
        Return strDataSourceColumnName
    End Function

    ''' <summary>
    ''' Normalises the name before the duplicate check, so CustomerDataTable and CustomerRow both
    ''' end up as one entry. The check compares case-sensitively.
    ''' </summary>
    Public Shared Sub AddDataSourceName(ByVal DataSources As List(Of String), ByVal GeneralDataSourceName As String)

        GeneralDataSourceName = EnsureIsDataSourceName(GeneralDataSourceName)
        If DataSources.Contains(GeneralDataSourceName) = False Then
            DataSources.Add(GeneralDataSourceName)
        End If
    End Sub

    ''' <summary>
    ''' Returns the part after the first dot: "Customer.Name" gives "Name", a name with no dot is
    ''' returned whole, and an empty or Nothing value gives "".
    ''' </summary>
    Public Shared Function GetColumnName(ByVal ColumnNameForBinding As String) As String
        If Len(ColumnNameForBinding) > 0 Then
            If ColumnNameForBinding.Contains(".") = False Then
                Return ColumnNameForBinding
            Else
                Return ColumnNameForBinding.Split(".")(1)
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Returns the part before the first dot: "Customer.Name" gives "Customer"; a name with no dot,
    ''' or an empty one, gives "".
    ''' </summary>
    Public Shared Function GetTableName(ByVal ColumnNameForBinding As String) As String
        If Len(ColumnNameForBinding) > 0 Then
            If ColumnNameForBinding.Contains(".") = False Then
                Return ""
            Else
                Return ColumnNameForBinding.Split(".")(0)
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' An empty or Nothing name is returned unchanged. Otherwise "DataTable" is removed first, then
    ''' a trailing "Row", then "DetailsForm", so "CustomerRowDataTable" goes to "CustomerRow" and
    ''' then "Customer". The result is then converted by FENSALIXMetaData.GetTableSQLName.
    ''' </summary>
    Public Shared Function EnsureIsDataSourceName(ByVal GeneralDataObjectName As String) As String
        If Len(GeneralDataObjectName) > 0 Then
            GeneralDataObjectName = FENSALIXStringLibrary.Replace(GeneralDataObjectName, "DataTable", "", StringComparison.OrdinalIgnoreCase)      ' remove the suffix DataTable 
            If GeneralDataObjectName.EndsWith("Row", StringComparison.OrdinalIgnoreCase) Then GeneralDataObjectName = GeneralDataObjectName.Substring(0, GeneralDataObjectName.Length - 3)           ' remove the suffix Row
            GeneralDataObjectName = FENSALIXStringLibrary.Replace(GeneralDataObjectName, "DetailsForm", "", StringComparison.OrdinalIgnoreCase)   ' remove the suffix DetailsForm
            GeneralDataObjectName = FENSALIXMetaData.GetTableSQLName(GeneralDataObjectName)                                                      ' convert to SQL format
        End If
        Return GeneralDataObjectName

    End Function

    ''' <summary>
    ''' Trims the name, then keeps only the text after the last period, so " App.SalesDataSet"
    ''' becomes "SalesDataSet". A name whose only period is its first character keeps that period.
    ''' </summary>
    Public Shared Function EnsureHasNoNamespace(ByVal GeneralObjectName As String) As String
        If Len(GeneralObjectName) > 0 Then
            GeneralObjectName = Trim(GeneralObjectName)
            Dim iPeriod As Integer = GeneralObjectName.LastIndexOf(".")
            If iPeriod > 0 Then
                GeneralObjectName = GeneralObjectName.Substring(iPeriod + 1)
            End If
        End If
        Return GeneralObjectName
    End Function

    ''' <summary>
    ''' The lookup holds only fixed, non-temporary data sources, sorted by name. When names are
    ''' given, it is further limited to those names through an in-list filter on the comma-joined
    ''' list; a Nothing or empty list gives every fixed, non-temporary source.
    ''' </summary>
    Public Shared Function GetDataSourcesData(ByVal DataSourceNames As List(Of String)) As FENSALIXLookup


        Dim tblDataSources As FENSALIX_DataSourceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSourceDataTable)()
        Dim dvLookup As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblDataSources)
        ' The ID column and the name column are selected with different flag values, and the name
        ' column is the one the view sorts on.
        dvLookup.Columns.EnsureColumnsAreSelected(False, False, tblDataSources.DataSourceIDColumn)
        dvLookup.Columns.EnsureColumnsAreSelected(True, False, tblDataSources.DataSourceNameColumn)
        dvLookup.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tblDataSources.DataSourceNameColumn)
        dvLookup.Filters.SetColumnFilter(tblDataSources.IsFixedColumn, True)
        dvLookup.Filters.SetColumnFilter(tblDataSources.IsTempTableColumn, False)

        If DataSourceNames IsNot Nothing AndAlso DataSourceNames.Count > 0 Then
            Dim strDataSourceNames As String = String.Join(",", DataSourceNames)
            dvLookup.Filters.SetColumnFilter(tblDataSources.DataSourceNameColumn, strDataSourceNames, FilterOperator.OperatorInList)
        End If

        ' The table is loaded through its adapter using the view's columns, sorting and filters,
        ' and the table and view are handed to the lookup together.
        tblDataSources.TableAdapter.Load(tblDataSources, dvLookup)
        Return New FENSALIXLookup(tblDataSources, dvLookup)

    End Function

    ''' <summary>
    ''' Builds an in-memory table of data set names for a picker. It holds the FENSALIXDataSet row,
    ''' is copied into a second table in name order, and is marked as loaded so the lookup works
    ''' from these rows alone.
    ''' </summary>
    Public Shared Function GetDataSetsData(ByVal context As ITypeDescriptorContext) As FENSALIXLookup


        ' Create a table with the DataSet names and the DataTables that it has
        Dim tblDatasetnames_tmp As New FENSALIXAdHocDataTable("DataSets")
        Dim colDataSetName As New FENSALIXDataColumn("DataSetName", GetType(String))
        tblDatasetnames_tmp.Columns.Add(colDataSetName)
        ' DataSetName is the primary key, so a second row with the same name would be rejected
        ' when added.
        tblDatasetnames_tmp.PrimaryKey = New DataColumn() {colDataSetName}
        Dim colDataTables As New FENSALIXDataColumn("DataTables", GetType(String))
        tblDatasetnames_tmp.Columns.Add(colDataTables)
        tblDatasetnames_tmp.InferMissingMetaData()

        ' Add the FENSALIXDataSet if it hasn't already been added
        Dim drFENSALIXDataSet As DataRow = tblDatasetnames_tmp.Select.Where(Function(r) FENSALIXDataTypeConverter.Convert(Of String)(r(colDataSetName)) = "FENSALIXDataSet").FirstOrDefault
        If drFENSALIXDataSet Is Nothing Then
            ' The DataTables column is left empty for this row.
            tblDatasetnames_tmp.Rows.Add("FENSALIXDataSet", "")
        End If

        ' Marked as loaded and not reloadable, so the table keeps the rows added here.
        tblDatasetnames_tmp.HasLoadedData = True
        tblDatasetnames_tmp.AllowReloadData = False

        ' Sort the Data Sets by name
        Dim tblDataSetNames As New FENSALIXAdHocDataTable("DataSets")
        Dim colDataSetName2 As New FENSALIXDataColumn("DataSetName", GetType(String))
        tblDataSetNames.Columns.Add(colDataSetName2)
        tblDataSetNames.PrimaryKey = New DataColumn() {colDataSetName2}
        Dim colDataTables2 As New FENSALIXDataColumn("DataTables", GetType(String))
        tblDataSetNames.Columns.Add(colDataTables2)
        tblDataSetNames.InferMissingMetaData()

        ' ImportRow copies each row into the second table, which has the same columns and key, in
        ' ascending DataSetName order.
        For Each dr As DataRow In tblDatasetnames_tmp.Select.OrderBy(Function(r) r(colDataSetName))
            tblDataSetNames.ImportRow(dr)
        Next

        tblDataSetNames.HasLoadedData = True
        tblDataSetNames.AllowReloadData = False

        ' Create a DataView for the DataSets and set its properties (what columns it contains)
        ' Don't use the static method because we have already loaded the data
        Dim dvLookup As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblDataSetNames)
        ' Every column is added to the view and it is sorted by data set name; colDataSetName
        ' belongs to the first table, while the view is built on the second.
        dvLookup.Columns.AddAllColumns(True, False)
        dvLookup.SortOrders.SetColumnSortOrder(SortDirection.Ascending, colDataSetName)

        Return New FENSALIXLookup(tblDataSetNames, dvLookup)

    End Function

    Public Shared ReadOnly Property IsCAFApp As Boolean
        Get
            ' The result is worked out on the first read and then kept for the life of the
            ' process. It is true only for the "FENSALIXFramework" database, compared without
            ' case, on a server other than "(local)".
            If m_IsCAFApp.HasValue = False Then
                ' If no main database info exists on the first read, False is cached and kept even
                ' if the info is set later.
                Dim dbConnectInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
                If dbConnectInfo IsNot Nothing AndAlso String.Compare(dbConnectInfo.LogicalDatabaseName, "FENSALIXFramework", StringComparison.OrdinalIgnoreCase) = 0 AndAlso dbConnectInfo.ServerName.ToLower <> "(local)" Then
                    m_IsCAFApp = True
                Else
                    m_IsCAFApp = False
                End If
            End If
            Return m_IsCAFApp.GetValueOrDefault
        End Get
    End Property

    ''' <summary>
    ''' Adds the main database's description in brackets to the form's caption, so "Setup" becomes
    ''' "Setup (description)". Each call appends again, and nothing changes when there is no main
    ''' database info.
    ''' </summary>
    Public Shared Sub SetupForm(ByVal frm As Form)

        Dim DBConnectInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo
        If DBConnectInfo IsNot Nothing Then
            frm.Text += " (" + DBConnectInfo.FullDatabaseDescription + ")"
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Holds the names worked out by the GetDataSourceProperties overloads; either property is
    ''' Nothing when it could not be found.
    ''' </summary>
    Public Class FENSALIXDataSourceProperties
        Public Property DataSourceName As String
        Public Property DataSetName As String
    End Class


End Class
