Imports System.Text

''' <summary>
''' Most instance members read m_row and m_ds, or DataSourceRow and DataSourceDataSet, which return
''' them, so initialise (or UpdateDataScripts, which calls it) must run before any Generate method.
''' </summary>
Public Class CCCDataTableGenerator

    ''' <summary>
    ''' In XML-metadata mode this can be a row taken from the original dataset, not the row passed
    ''' to initialise.
    ''' </summary>
    Public ReadOnly Property DataSourceRow As DataSourceAndCodeRow
        Get
            Return m_row
        End Get
    End Property
    Public ReadOnly Property DataSourceDataSet As CCCDataSourceDataSetEditable
        Get
            Return m_ds
        End Get
    End Property
    ''' <summary>
    ''' The working copy of the data source's metadata: its row, its columns and links. The column
    ''' filters in the designer generators read from it.
    ''' </summary>
    Dim m_ds As CCCDataSourceDataSetEditable
    ''' <summary>
    ''' The data source row that the generators use for the source ID, database name and name
    ''' checks.
    ''' </summary>
    Dim m_row As DataSourceAndCodeRow
    ''' <summary>
    ''' Picks where the metadata comes from and sets both fields, replacing whatever an earlier call
    ''' stored.
    ''' </summary>
    Public Sub initialise(row As DataSourceAndCodeRow)
        ' With XML files as the metadata source, a row that already carries its original dataset
        ' is used as it stands; otherwise a copy is cut from the row's own dataset.
        If (CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData = True) Then
            With row
                ' The With block lets .OriginalDataSource refer to the argument row.
                m_ds = .OriginalDataSource
                If m_ds Is Nothing Then
                    'Use Database Info
                    m_row = row
                    m_ds = GetDataSourceDataSet(row)
                Else
                    'Use XML Info
                    m_row = TryCast(m_ds.DataSource.Select.FirstOrDefault, DataSourceAndCodeRow)
                End If
            End With
        Else
            m_row = row
            m_ds = GetDataSourceDataSet(row)
        End If
    End Sub

    'Get a copy of the relevant rows
    Protected Friend Overridable Function GetDataSourceDataSet(DataSourceRow As CCC_DataSourceRow) As CCCDataSourceDataSetEditable

        ' The row's owning dataset must be a CCCDataSourceDataSetEditable, because its Columns and
        ' Links tables are scanned below.
        Dim dsAll As CCCDataSourceDataSetEditable = TryCast(DataSourceRow.Table.DataSet, CCCDataSourceDataSetEditable)
        Dim dsGen As New CCCDataSourceDataSetEditable
        ' The source row is copied field by field into a new row, so the returned dataset is
        ' detached from the original one.
        Dim row As CCC_DataSourceRow = dsGen.DataSource.NewRow
        CCCDataSetLibrary.CopyRowData(DataSourceRow, row)
        dsGen.DataSource.AddRow(row)
        ' Only columns whose DataSourceID matches the source are copied. GetValueOrDefault
        ' compares a null ID as an empty Guid.
        For Each col In dsAll.Columns.Select.Where(
            Function(r As CCC_DataSource_ColumnRow) r.DataSourceID.GetValueOrDefault = DataSourceRow.DataSourceID.GetValueOrDefault)
            Dim colGen As CCC_DataSource_ColumnRow = dsGen.Columns.NewRow
            CCCDataSetLibrary.CopyRowData(col, colGen)
            dsGen.Columns.AddRow(colGen)
        Next
        ' Only links where this source is the parent are copied, so links in which it is the child
        ' stay out of the working copy.
        For Each link In dsAll.Links.Select.Where(
            Function(r As CCC_DataSource_LinkRow) r.ParentDataSourceID.GetValueOrDefault = DataSourceRow.DataSourceID.GetValueOrDefault)
            Dim linkGen As CCC_DataSource_LinkRow = dsGen.Links.NewRow
            CCCDataSetLibrary.CopyRowData(link, linkGen)
            dsGen.Links.AddRow(linkGen)
        Next
        ' AcceptChanges marks every copied row as Unchanged, so later change tracking starts from
        ' this copy.
        dsGen.AcceptChanges()
        Return (dsGen)

    End Function

    ''' <summary>
    ''' Does the same copy as GetDataSourceDataSet, into a non-editable CCCDataSourceDataSet. The
    ''' source row is the first data source row of the given dataset, not m_row.
    ''' </summary>
    Public Overridable Function GetCCCDataSourceDataSet(ds As CCCDataSourceDataSetEditable) As CCCDataSourceDataSet
        Dim dsEditable As CCCDataSourceDataSetEditable = ds
        Dim DataSourceRow As CCC_DataSourceRow
        ' Takes the first data source row found. Its ID then filters the columns and parent links
        ' copied below.
        DataSourceRow = dsEditable.DataSource.Select.FirstOrDefault
        Dim dsGen As New CCCDataSourceDataSet
        Dim row As CCC_DataSourceRow = dsGen.DataSource.NewRow
        CCCDataSetLibrary.CopyRowData(DataSourceRow, row)
        dsGen.DataSource.AddRow(row)
        For Each col In dsEditable.Columns.Select.Where(
            Function(r As CCC_DataSource_ColumnRow) r.DataSourceID.GetValueOrDefault = DataSourceRow.DataSourceID.GetValueOrDefault)
            Dim colGen As CCC_DataSource_ColumnRow = dsGen.Columns.NewRow
            CCCDataSetLibrary.CopyRowData(col, colGen)
            dsGen.Columns.AddRow(colGen)
        Next
        For Each link In dsEditable.Links.Select.Where(
            Function(r As CCC_DataSource_LinkRow) r.ParentDataSourceID.GetValueOrDefault = DataSourceRow.DataSourceID.GetValueOrDefault)
            Dim linkGen As CCC_DataSource_LinkRow = dsGen.Links.NewRow
            CCCDataSetLibrary.CopyRowData(link, linkGen)
            dsGen.Links.AddRow(linkGen)
        Next
        dsGen.AcceptChanges()
        Return (dsGen)

    End Function

    ''' <summary>
    ''' Fills the data table template with the fixed-up data source name and nothing else.
    ''' </summary>
    Public Overridable Function GenerateDataTableCode() As String

        Dim sTemplate As String = My.Resources.CCCDataTableTemplate

        Dim strDataSourceName As String = ""
        ' The Integer length works as a condition, so any non-zero length copies the name.
        If DataSourceRow.DataSourceName.Length Then
            strDataSourceName = DataSourceRow.DataSourceName
        End If
        strDataSourceName = CCCDesignTimeLibrary.FixName(strDataSourceName, True)
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:cccdatasourcename>", strDataSourceName)

        ' Because the replacement ends in a line break, ReplaceTagWithCode first turns each run of
        ' four line breaks into two and then each run of three into two. For example, five line
        ' breaks become three and then two.
        sTemplate = ReplaceTagWithCode(sTemplate, vbCrLf + vbCrLf + vbCrLf, vbCrLf + vbCrLf)

        Return sTemplate
    End Function
    ''' <summary>
    ''' Builds the designer part of the typed DataTable and DataRow code. It chains many template
    ''' tag replacements, each built from the same filtered and sorted column list: field
    ''' declarations, column properties, column initialisation, class setup with primary key and
    ''' expressions, row properties, parameter lists, FindBy, and link ID properties.
    ''' </summary>
    Public Overridable Function GenerateDataTableDesignerCode() As String

        Dim columnClassType As String = "CCCDataColumn"
        ' Message-store data sources, except the two named ones, use their own template and
        ' emit #If VallaDorCore blocks that create missing columns instead of only looking
        ' them up.
        Dim UseMsgStore As Boolean = (m_row.DatabaseName = "CCCMessageStore") AndAlso (m_row.DataSourceName <> "_CCC_File") AndAlso (m_row.DataSourceName <> "_CCC_RecordAttachment")

        Dim dsr As CCC_DataSourceRow = m_ds.DataSource.Select.FirstOrDefault
        ' Keeps the columns of this data source that pass ShouldGenerateCode, sorted by column
        ' name. The query is lazy and runs again for each loop below, so every section lists the
        ' columns in the same order.
        Dim cols = m_ds.Columns.Select.Where(
            Function(colRow)
                Return colRow.DataSourceID.GetValueOrDefault = m_row.DataSourceID.GetValueOrDefault AndAlso
                        CCC_DataSource_ColumnDataTable.ShouldGenerateCode(colRow)
            End Function
            ).OrderBy(Function(colRow) colRow.DataSourceColumnName)
        ' Columns in this list get a plain getter that returns the field. The other columns get a
        ' getter that looks the column up again.
        Dim NoRemoveCols As List(Of CCC_DataSource_ColumnRow) =
            m_ds.Columns.GetColumnsShouldNeverRemove(m_ds.Columns.Select, m_ds)
        Dim sTemplate As String


        ' A message-store source (see UseMsgStore) uses its own designer template.
        If UseMsgStore Then
            sTemplate = My.Resources.CCCDataTableDesignerTemplateMsgStore
        Else
            sTemplate = My.Resources.CCCDataTableDesignerTemplate
        End If

        Dim sb As StringBuilder

        'Do the Column Definitions, is only safe to assume the column is there in Release 
        Dim r As CCC_DataSource_ColumnRow

        '----------------------------------------------------------
        'Replace Tokens with Code
        '
        'Replace Data Source Name
        Dim Name As String = ""
        ' The same name fix-up as in GenerateDataTableCode. Name is reused below for class,
        ' constraint and link names.
        If DataSourceRow.DataSourceName.Length Then
            Name = DataSourceRow.DataSourceName
        End If
        Name = CCCDesignTimeLibrary.FixName(Name, True)
        ' Names starting with CCC or _CCC mark the built-in tables. This flag drives the Obsolete
        ' constructor attribute and the skipping of links to tables without the _CCC_ prefix.
        Dim NeedCCCHelp As Boolean = Name.StartsWith("CCC") Or Name.StartsWith("_CCC")

        'Replace Table Adapter Name 
        'TKT-17373-Only CCCDataTable generated internally should reference the Global Namespace"
        '     the CCCDataTableAdapter in App_Data_Code.CCCTableAdapters namespace within App_Data_Code.dll 
        'is compiled to the compile level.
        'This line of code in the CCCDataTableDesignerTemplateMsgStore  template -  Inherits Global.EvlaVan.TorbeRel.VallaDor.DataAccess.CCCDataTableAdapter
        ' is generated to call the CCCDataTableAdapter -  inherited from the TorbeRel.VallaDor.DataAccess.CCCTableAdapters namespace directly as the type may vary by client
        If m_row.HasTableAdapter Then
            ' A source with its own adapter refers to the generated NameDataTableAdapter;
            ' otherwise the shared adapter type is used.
            sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:ccctableadaptername>", Name & "DataTableAdapter")
        Else
            sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:ccctableadaptername>", "DataAccess.CCCDataTableAdapter")
        End If

        ' Builds the class summary comment. For _CCC_ sources it adds standard text (see
        ' GetDescriptiveTextDS).
        Dim strSummaryHelp As String = GetDescriptiveTextDS(DataSourceRow, CodeType.VBdotNET)
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:cccdatasourcesummaryhelp>", strSummaryHelp)
        Dim Featured As String = ""
        ' Only sources whose name starts with _CCC_DataView get the Featured remarks line; the tag
        ' is emptied for all others.
        If DataSourceRow.DataSourceName.StartsWith("_CCC_DataView") Then
            Featured = "''' <remarks>Featured:</remarks>"
        End If
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:cccdatasourcefeatured>", Featured)
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:cccdatasourcename>", Name)

        'Microservice Name
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:microservice>", DataSourceRow.MicroService)

        'Replace Generated Info - DataSourceUID, Generated info 
        sTemplate = Me.ReplaceTagWithCode(sTemplate, "<cccgen:datasourceid>", DataSourceRow.DataSourceID.ToString)
        'Add the Current Date and Version String
        Dim GeneratedInfo As String
        GeneratedInfo = String.Format("'     Generated Date:{0}{1}", Now, vbCrLf)
        GeneratedInfo = GeneratedInfo & String.Format("'     cccgen version:{0}{1}", Reflection.Assembly.GetExecutingAssembly.GetName.Version, vbCrLf)
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:generateinfo>", GeneratedInfo)

        'Set The Oboleate attribute if not shared code and ready to deprecate.
        If (NeedCCCHelp) Then
            ' For CCC-prefixed tables the generated constructor is marked Obsolete, which points
            ' callers to CCCObjectFactory.
            sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:ccctableconstructorattributes>", _
                "<Obsolete(""Use CCCObjectFactory to create this DataTable"")> ")
        Else
            sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:ccctableconstructorattributes>", "")
        End If

        '----------------------------------------------------------
        'Do Column Declarations
        '
        sb = New StringBuilder
        ' Emits one private field per column, for example a column Order Date with a fixed name
        ' OrderDate gives "Private columnOrderDate As CCCDataColumn".
        For Each r In cols
            Dim name2 As String = CCCDesignTimeLibrary.FixName(r.DataSourceColumnName, True)
            sb.AppendFormat("{0}Private column{1} As {2}{3}", vbTab, name2, columnClassType, vbCrLf)
        Next

        'Replace Column Declarations
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:columndeclarations>", sb.ToString)


        'Define Column Properties and Get,Set Methods
        sb = New StringBuilder
        For Each r In cols
            Dim colName As String = CCCDesignTimeLibrary.FixName(r.DataSourceColumnName, True)
            ' Columns that must never be removed are assumed to be bound already, so their
            ' property returns the field without a lookup.
            If NoRemoveCols.Contains(r) Then
                'Define exported column property
                sb.Append(GetDescriptiveTextDSC(r, CodeType.VBdotNET))
                sb.AppendFormat("{0}Public ReadOnly Property {1}Column() As {2}{3}", vbTab, colName, columnClassType, vbCrLf)
                sb.AppendFormat("{0}{0}Get{1}", vbTab, vbCrLf)
                sb.AppendFormat("{0}{0}{0}Return Me.column{1}{2}", vbTab, colName, vbCrLf)
                sb.AppendFormat("{0}{0}End Get{1}", vbTab, vbCrLf)
                sb.AppendFormat("{0}End Property{1}", vbTab, vbCrLf)

            Else
                'Define column property
                sb.Append(GetDescriptiveTextDSC(r, CodeType.VBdotNET))
                sb.AppendFormat("{0}Public ReadOnly Property {1}Column() As {2}{3}", vbTab, colName, columnClassType, vbCrLf)
                sb.AppendFormat("{0}{0}Get{1}", vbTab, vbCrLf)
                ' The emitted getter looks the column up again when the field is empty or belongs
                ' to another table instance. This matters because columns can be removed or the
                ' field can point at a copied table.
                sb.AppendFormat("{0}{0}{0}If Me.column{1} Is Nothing OrElse Me.column{1}.Table IsNot Me Then{2}", vbTab, colName, vbCrLf)
                If UseMsgStore Then
                    ' Inside a VallaDorCore compile block the getter finds the column and creates
                    ' it when it is missing. Otherwise it only calls FindColumn, with the same
                    ' #If/#Else branches in the output.
                    sb.AppendLine("#If VallaDorCore Then")
                    'Assume Column is there, always Compile to the .NET Release Exe Answer
                    Dim dc As String = GenerateDataTableDesignerCodeColumn(r, vbTab + vbTab + vbTab + vbTab)
                    sb.Append(dc)
                    sb.AppendLine("#Else")
                    sb.AppendFormat("{0}{0}{0}{0}Me.column{1} = Me.FindColumn(""{2}""){3}", vbTab, colName, r.DataSourceColumnName, vbCrLf)
                    sb.AppendLine("#End If")
                Else
                    ' FindColumn is passed the raw database column name, not the fixed-up one.
                    sb.AppendFormat("{0}{0}{0}{0}Me.column{1} = Me.FindColumn(""{2}""){3}", vbTab, colName, r.DataSourceColumnName, vbCrLf)
                End If

                sb.AppendFormat("{0}{0}{0}End If{1}", vbTab, vbCrLf)
                sb.AppendFormat("{0}{0}{0}Return Me.column{1}{2}", vbTab, colName, vbCrLf)
                sb.AppendFormat("{0}{0}End Get{1}", vbTab, vbCrLf)
                sb.AppendFormat("{0}End Property{1}", vbTab, vbCrLf)
            End If

        Next
        'Replace Column Property declarations
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:columnproperties>", sb.ToString)


        'Initialise variables
        sb = New StringBuilder


        ' The init-vars section is emitted only when there is at least one column, because its
        ' guard line names the first column. When that column is already bound to this table, the
        ' emitted method exits early.
        If cols.Count > 0 Then
            'Give the Variable Used the name of the first column
            sb.AppendFormat("{0}{0}If Me.column{1}.Table Is Me Then Exit Sub", vbTab, CCCDesignTimeLibrary.FixName(cols(0).DataSourceColumnName, True)).AppendLine()

            Dim intColumnCount As Integer = 0
            For Each r In cols
                ' Dynamically added columns are left out of initialisation here and again in the
                ' class setup below, though they still get properties and fields.
                Select Case r.GenerateCode
                    Case GenerateCode.DynamicallyAddedColumn
                        'Dont Initialize the Columns that are added Dynamically, 
                        'Stored in the Key Only, Not used in the future for Generating Execution code
                    Case Else
                        Dim colName As String = CCCDesignTimeLibrary.FixName(r.DataSourceColumnName, True)
                        ':TKT-2738-Initialize Columns in order, but accessing the CCCDataColumn instance referred to by the property. 
                        sb.AppendFormat("{0}{0}Me.column{1} = DirectCast(Me.Columns(""{2}""),{3}){4}", vbTab, colName, r.DataSourceColumnName, columnClassType, vbCrLf)
                        sb.AppendFormat("{0}{0}If Me.column{1} IsNot Nothing Then", vbTab, colName).AppendLine
                        ' The column's metadata ID is written into the generated code as a Guid
                        ' literal.
                        sb.AppendFormat("{0}{0}{0}Me.column{1}.DataSourceColumnID = New System.Guid(""{2}""){3}", vbTab, colName, r.DataSourceColumnID, vbCrLf)
                        If r.ColumnType IsNot Nothing Then
                            Dim ColumnType As String = "EvlaVan.TorbeRel.VallaDor.ColumnType." & r.ColumnType.ToString
                            sb.AppendFormat("{0}{0}{0}Me.column{1}.ColumnType = {2}{3}", vbTab, colName, ColumnType, vbCrLf)
                        End If
                        If r.DBIsRequired IsNot Nothing Then
                            ' The Boolean value is formatted into the code as True or False.
                            sb.AppendFormat("{0}{0}{0}Me.column{1}.DBIsRequired = {2}{3}", vbTab, colName, r.DBIsRequired.Value, vbCrLf)
                        End If
                        sb.AppendFormat("{0}{0}End If", vbTab).AppendLine()
                        intColumnCount += 1
                End Select
            Next
        End If

        'Initialise variables declaration
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:initvars>", sb.ToString)


        'Initialise Class
        sb = New StringBuilder
        ' The class setup section starts by allowing unneeded columns to be removed, then creates
        ' every non-dynamic column through GenerateDataTableDesignerCodeColumn.
        sb.AppendLine(vbTab & vbTab & "Me.CanRemoveColumnsNotNeeded = True")


        Dim PKColumns As New List(Of String)
        For Each r In cols
            Select Case r.GenerateCode
                Case GenerateCode.DynamicallyAddedColumn
                    'Dont Initialize the Columns that are added Dynamically, 
                    'Stored in the Key Only, Not used in the future for Generating Execution code
                Case Else
                    Dim colName As String = CCCDesignTimeLibrary.FixName(r.DataSourceColumnName, True)
                    ' A two-tab prefix is passed, so each created column's code sits inside the
                    ' emitted Sub body.
                    sb.Append(GenerateDataTableDesignerCodeColumn(r, vbTab & vbTab))
                    If r.IsPrimaryKey = True Then
                        ' Primary key columns are collected in column-name order, which sets the
                        ' column order of the emitted constraint.
                        PKColumns.Add(colName)
                    End If
            End Select
        Next

        'Write Primary key Constaint
        If PKColumns.Count > 0 Then
            Dim ListPK As New StringBuilder
            For Each col In PKColumns
                If ListPK.Length > 0 Then
                    ListPK.Append(",")
                End If
                ListPK.AppendFormat("Me.column{0}", col)
            Next
            ' For a table Order with key columns ID and Line this emits New
            ' UniqueConstraint("PK_Order", New DataColumn() {Me.columnID,Me.columnLine}, True).
            ' The True flag makes it the table's primary key.
            sb.AppendFormat("{0}{0}Me.Constraints.Add(New UniqueConstraint(""PK_{1}"", New DataColumn() {{{2}}}, True)){3}", vbTab, Name, ListPK.ToString, vbCrLf)
        End If

        'Add Expression Definitions
        For Each r In cols
            ' Expressions are set after all columns have been created, so an expression can name
            ' any column of the table. Only expression columns with non-empty text get one.
            If r.ColumnType = ColumnType.ExpressionColumn And Len(r.ColumnExpressionText) > 0 Then
                Dim colName As String = CCCDesignTimeLibrary.FixName(r.DataSourceColumnName, True)
                sb.AppendFormat("{0}{0}Me.column{1}.Expression = ""{2}""{3}", vbTab, colName, r.ColumnExpressionText, vbCrLf)
            End If
        Next


        'Replace Initialise Declaration
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:initclass>", sb.ToString)

        'Generate Row Properties, all Columns
        sb = New StringBuilder
        ' Emits a typed row property per column that reads through CCCDataTypeConverter and writes
        ' through CCCDataSetLibrary.SetRowItemData.
        For Each col In cols
            Dim colName As String = CCCDesignTimeLibrary.FixName(col.DataSourceColumnName, True)
            Dim DataType As String = GetPropertyType(col, CodeType.VBdotNET)
            Dim dt As System.Type = Nothing
            Dim dt2 As String
            Try
                dt = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(DataType)
            Catch ex As Exception
                '#Intentional 
            End Try
            ' Picks the property type. A resolvable value type such as System.Int32 becomes
            ' Nullable(Of System.Int32), a reference type such as System.String stays as is, and
            ' an unresolved name such as an enum name becomes Nullable(Of thatName) unless it
            ' starts with System.
            If dt Is Nothing Then
                If DataType.StartsWith("System.", StringComparison.OrdinalIgnoreCase) Then
                    dt2 = DataType
                Else
                    dt2 = "Nullable(Of " & DataType & ")"
                End If
            Else
                If dt.IsValueType Then
                    dt2 = "Nullable(Of " & DataType & ")"
                Else
                    dt2 = DataType
                End If
            End If

            sb.Append(GetDescriptiveTextDSC(col, CodeType.VBdotNET))
            sb.AppendFormat("{0}Public Property {1}() As {2}{3}", vbTab, colName, dt2, vbCrLf)
            sb.AppendFormat("{0}{0}Get{1}", vbTab, vbCrLf)
            ' The getter converts the stored item to the property type, so a database null can
            ' come back as Nothing for nullable types.
            sb.AppendFormat("{0}{0}{0}Return CCCDataTypeConverter.Convert(Of {2})(Me.GetItemData(Me.Table.{1}Column))", vbTab, colName, _
                            dt2).AppendLine
            sb.AppendFormat("{0}{0}End Get{1}", vbTab, vbCrLf)
            sb.AppendFormat("{0}{0}Set(ByVal Value As {1}){2}", vbTab, dt2, vbCrLf)
            sb.AppendFormat("{0}{0}{0}CCCDataSetLibrary.SetRowItemData(Me, Me.Table.{1}Column, Value)", vbTab, colName).AppendLine
            sb.AppendFormat("{0}{0}End Set{1}", vbTab, vbCrLf)
            sb.AppendFormat("{0}End Property{1}{1}", vbTab, vbCrLf)
        Next
        'Replace Row Declarations
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:rowproperties>", sb.ToString)

        'Define Column Parameters
        sb = New StringBuilder
        ' Builds a comma-separated parameter list from each column's CodeDataType (not the
        ' enum-aware property type), for example "ByVal ID As System.Int32,ByVal Name As
        ' System.String".
        For Each col In cols
            Dim colName As String = CCCDesignTimeLibrary.FixName(col.DataSourceColumnName, True)
            Dim DataType As String = col.CodeDataType
            If sb.Length > 0 Then
                sb.Append(",")
            End If
            sb.AppendFormat("ByVal {0} As {1}", colName, DataType)
        Next
        'Replace Column Parameter Declarations
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:columnparameterdeclarations>", sb.ToString)

        sb = New StringBuilder
        ' Builds the matching argument list in the same column order, for example "ID,Name".
        For Each col In cols
            Dim colName As String = CCCDesignTimeLibrary.FixName(col.DataSourceColumnName, True)
            If sb.Length > 0 Then
                sb.Append(",")
            End If
            sb.Append(colName)
        Next
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:columnparametervalues>", sb.ToString)

        'Define Find By Key / 1 Column
        sb = New StringBuilder
        ' Only the first primary key column in name order gets a FindBy method, because of Exit
        ' For. A composite key therefore gets a single-argument finder.
        For Each col In cols
            If col.IsPrimaryKey = True Then
                Dim colName As String = CCCDesignTimeLibrary.FixName(col.DataSourceColumnName, True)
                Dim DataType As String = col.CodeDataType
                sb.AppendFormat("{0}Public Function FindBy{1}(ByVal {1} As {2}) As {3}Row{4}", vbTab, colName, DataType, Name, vbCrLf)
                sb.AppendFormat("{0}{0}Return CType(Me.Rows.Find(New Object() {{{1}}}), {2}Row){3}", vbTab, colName, Name, vbCrLf)
                sb.AppendFormat("{0}End Function{1}", vbTab, vbCrLf)
                Exit For
            End If
        Next
        'Replace Find By methods
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:findby>", sb.ToString)

        'Define Foreign Key Constants:
        sb = New StringBuilder
        ' Links are read from the dataset that owns DataSourceRow, not from m_ds. This includes
        ' links where this source is the child, which the working copy leaves out.
        Dim m_dsEditable As CCCDataSourceDataSetEditable = TryCast(DataSourceRow.Table.DataSet, CCCDataSourceDataSetEditable)
        Dim links = m_dsEditable.Links.Select.Where(Function(linkRow As CCC_DataSource_LinkRow) _
            linkRow.ParentDataSourceID.GetValueOrDefault = DataSourceRow.DataSourceID.GetValueOrDefault OrElse _
            linkRow.ChildDataSourceID.GetValueOrDefault = DataSourceRow.DataSourceID.GetValueOrDefault)
        ' Holds lower-cased names already emitted, so two links that give the same property name,
        ' in any letter case, are written once.
        Dim AlreadyDone As New List(Of String)
        For Each link In links
            Dim ForeignKeyName As String = ""
            ' When this source is the parent, the property is named LinkChildToParent. The child's
            ' link name is used, or the child data source's name when that is empty.
            If link.ParentDataSourceID = m_row.DataSourceID.GetValueOrDefault Then
                Dim TableName As String = link.ChildDataSourceLinkName
                If Len(TableName) = 0 Then
                    'This is the Older way of dealing with replicated fields
                    Dim rowChildDataSource As CCC_DataSourceRow = m_dsEditable.DataSource.FindByDataSourceID(link.ChildDataSourceID.GetValueOrDefault)
                    If rowChildDataSource IsNot Nothing Then
                        TableName = rowChildDataSource.DataSourceName
                    End If
                End If
                ' For example, a parent Order with child link name OrderLine gives
                ' LinkOrderLineToOrder.
                ForeignKeyName = "Link" + CCCDesignTimeLibrary.FixName(TableName, True) + "To" + CCCDesignTimeLibrary.FixName(Name, True)
                ' For CCC-prefixed tables, links to tables whose names lack the _CCC_ prefix are
                ' skipped by blanking the name.
                If NeedCCCHelp AndAlso Not TableName.StartsWith("_CCC_") Then
                    ForeignKeyName = "" 'Generates Tons of Errors if we do this
                End If
            ElseIf link.ChildDataSourceID = m_row.DataSourceID.GetValueOrDefault Then
                Dim TableName As String = link.ParentDataSourceLinkName
                If Len(TableName) = 0 Then
                    'This is the Older way of dealing with replicated fields
                    Dim rowParentDataSource As CCC_DataSourceRow = m_dsEditable.DataSource.FindByDataSourceID(link.ParentDataSourceID.GetValueOrDefault)
                    If rowParentDataSource IsNot Nothing Then
                        TableName = rowParentDataSource.DataSourceName
                    End If
                End If
                ' When this source is the child, the order is reversed, for example
                ' LinkOrderLineToOrder again from the child's side.
                ForeignKeyName = "Link" + CCCDesignTimeLibrary.FixName(Name, True) + "To" + CCCDesignTimeLibrary.FixName(TableName, True)
                If NeedCCCHelp AndAlso Not TableName.StartsWith("_CCC_") Then
                    ForeignKeyName = "" 'Generates Tons of Errors if we do this
                End If
            End If
            If Len(ForeignKeyName) > 0 Then
                ' The lower-cased name is checked against AlreadyDone before anything is emitted
                ' for it.
                If AlreadyDone.Exists(Function(str) str = ForeignKeyName.ToLower) = False Then
                    AlreadyDone.Add(ForeignKeyName.ToLower)
                    sb.AppendFormat("{0}''' <summary>{1}", vbTab, vbCrLf)
                    ' The summary text goes through CleanCommentsText, so angle brackets and
                    ' ampersands in key field lists cannot break the XML comment.
                    sb.AppendFormat("{0}''' {1}{2}", vbTab, CleanCommentsText("Link from Multiple rows of Child Data: " + _
                        link.ChildDataSource.Replace(" ", "") & "." & link.ChildKeyFields _
                        & " to Main Parent Row: " & link.ParentDataSource.Replace(" ", "") & "." & link.ParentKeyFields), vbCrLf)
                    sb.AppendFormat("{0}''' </summary>{1}", vbTab, vbCrLf)
                    sb.AppendFormat("{0}Public Shared ReadOnly Property {1} As Guid{2}", vbTab, ForeignKeyName, vbCrLf)
                    sb.AppendFormat("{0}{0}Get{1}", vbTab, vbCrLf)
                    ' Each property returns the link's metadata ID as a constant Guid.
                    sb.AppendFormat("{0}{0}{0}Return New Guid(""{1}""){2}", vbTab, link.DataSourceLinkID, vbCrLf)
                    sb.AppendFormat("{0}{0}End Get{1}", vbTab, vbCrLf)
                    sb.AppendFormat("{0}End Property{1}{1}", vbTab, vbCrLf)
                End If
            End If
        Next

        'Replace Foreign Key Declarations
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:foreignkeys>", sb.ToString)

        'Remove Consequitive blank lines
        sTemplate = ReplaceTagWithCode(sTemplate, vbCrLf + vbCrLf + vbCrLf, vbCrLf + vbCrLf)

        Return sTemplate
    End Function

    ''' <summary>
    ''' Emits code that finds a column by name and, when it is missing, creates and configures it.
    ''' Every line starts with PrefixSpaces, and the lines inside the If get one more tab.
    ''' </summary>
    Public Overridable Function GenerateDataTableDesignerCodeColumn(col As CCC_DataSource_ColumnRow, PrefixSpaces As String) As String

        Dim sb As New StringBuilder

        Dim name As String = CCCDesignTimeLibrary.FixName(col.DataSourceColumnName, True)
        Dim DataType As String = col.CodeDataType

        ' The check is case-sensitive, so only the exact text System.Timespan is swapped for
        ' System.DateTime in the GetType call.
        If DataType = "System.Timespan" Then
            DataType = "System.DateTime"
        End If

        Dim ColumnType As String = ""

        ' The second FindColumn argument False is passed here for the not-found case, which is
        ' followed by the creation block.
        sb.Append(PrefixSpaces).AppendFormat("Me.column{0} = Me.FindColumn(""{1}"", False){2}", name, col.DataSourceColumnName, vbCrLf)
        'Create The Column if it Is Not Found
        sb.Append(PrefixSpaces).AppendFormat("If Me.column{0} Is Nothing Then{1}", name, vbCrLf)
        ' The new column gets its database name, its data type, element mapping and its metadata
        ' Guid.
        sb.Append(PrefixSpaces).AppendFormat("{0}Me.column{1} = New CCCDataColumn(""{2}"", GetType({3}), Nothing, MappingType.Element, New System.Guid(""{4}"")){5}", vbTab, name, col.DataSourceColumnName, DataType, col.DataSourceColumnID, vbCrLf)
        sb.Append(PrefixSpaces).AppendFormat("{0}Me.Columns.Add(Me.column{1}){2}", vbTab, name, vbCrLf)
        If col.ColumnType IsNot Nothing Then
            ColumnType = "EvlaVan.TorbeRel.VallaDor.ColumnType." & col.ColumnType.ToString
            sb.Append(PrefixSpaces).AppendFormat("{0}Me.column{1}.ColumnType = {2}{3}", vbTab, name, ColumnType, vbCrLf)
        End If
        If col.DBIsRequired IsNot Nothing Then
            sb.Append(PrefixSpaces).AppendFormat("{0}Me.column{1}.DBIsRequired = {2}{3}", vbTab, name, col.DBIsRequired.Value, vbCrLf)
        End If

        ' Autonumber columns count down from -1 (-1, -2, ...), so rows added in memory get
        ' negative keys.
        If col.IsAutonumber Then
            sb.Append(PrefixSpaces).AppendFormat("{0}Me.column{1}.AutoIncrement = True{2}", vbTab, name, vbCrLf)
            sb.Append(PrefixSpaces).AppendFormat("{0}Me.column{1}.AutoIncrementSeed = -1{2}", vbTab, name, vbCrLf)
            sb.Append(PrefixSpaces).AppendFormat("{0}Me.column{1}.AutoIncrementStep = -1{2}", vbTab, name, vbCrLf)
        End If
        ' MaxLength is set only for string columns. The type name is compared case-insensitively
        ' with System.String.
        If DataType.ToLower = GetType(String).ToString.ToLower Then
            If col.MaxTextLength IsNot Nothing Then
                sb.Append(PrefixSpaces).AppendFormat("{0}Me.column{1}.MaxLength = {2}{3}", vbTab, name, col.MaxTextLength, vbCrLf)
            End If
        End If
        ' A primary key column is made non-nullable in the created column.
        If col.IsPrimaryKey = True Then
            sb.Append(PrefixSpaces).AppendFormat("{0}Me.column{1}.AllowDBNull = False{2}", vbTab, name, vbCrLf)
        End If
        If col.IsCompressed = True Then
            sb.Append(PrefixSpaces).AppendFormat("{0}Me.column{1}.IsCompressed = True{2}", vbTab, name, vbCrLf)
        End If


        ' Closes the If opened by the not-found check, so the configuration above applies only to
        ' newly created columns.
        sb.Append(PrefixSpaces).AppendFormat("End If{0}", vbCrLf)
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Column comments get one indent level, placing them at member level inside the generated
    ''' class.
    ''' </summary>
    Protected Overridable Function GetDescriptiveTextDSC(row As CCC_DataSource_ColumnRow, TextType As CodeType) As String
        Return GetDescriptiveText(row.DescriptiveText, 1, TextType)
    End Function

    ''' <summary>
    ''' Data source comments use no indent. The extra lines are chosen by m_row's name, not the row
    ''' argument.
    ''' </summary>
    Protected Overridable Function GetDescriptiveTextDS(row As CCC_DataSourceRow, TextType As CodeType) As String
        Dim str As String = row.DescriptiveText
        ' For _CCC_ sources the standard description and the CCCReplaceTypeAttribute note are
        ' appended on new lines after any existing text.
        If m_row.DataSourceName.StartsWith("_CCC_") Then
            If Len(str) > 0 Then
                str = str & vbCrLf
            End If
            str = str & "Used to Hold and manipulate data from the " & row.DataSourceName & " Table/View in the database" & vbCrLf
            str = str & "NOTE: You can use replace the default implementation of this class using CCCReplaceTypeAttribute"
        End If
        Return GetDescriptiveText(str, 0, TextType)
    End Function

    Public Enum CodeType
        VBdotNET
        TypeScript
    End Enum

    Protected Overridable Function GetDescriptiveText(str As String, Indents As Integer, CodeType As CodeType) As String

        Dim indent As String = ""
        For i = 1 To Indents
            If CodeType = CodeType.TypeScript Then
                indent = indent & "  "
            Else
                indent = indent & vbTab
            End If
        Next
        Dim Commentstrt1 As String
        If CodeType = CodeType.TypeScript Then
            Commentstrt1 = " * "
        Else
            Commentstrt1 = "''' "
        End If
        Dim Commentstrt2Docustart As String
        If CodeType = CodeType.TypeScript Then
            Commentstrt2Docustart = "/**"
        Else
            Commentstrt2Docustart = "''' <summary>CCC:"
        End If
        Dim Commentstrt3 As String
        If CodeType = CodeType.TypeScript Then
            Commentstrt3 = " */"
        Else
            Commentstrt3 = "''' </summary>"
        End If

        Dim strReturn As String
        ' Text that is empty or only whitespace gives an empty string, so no comment block is
        ' emitted.
        If Len(Trim(str)) > 0 Then
            Dim sb As New StringBuilder
            ' The leading blank line separates the comment from the member before it.
            sb.AppendLine()
            sb.Append(indent & Commentstrt2Docustart)
            ' After cleaning, every line break is followed by the indent and line marker, so each
            ' line of a multi-line text becomes its own comment line.
            str = CleanCommentsText(str)
            str = str.Replace(vbCrLf, vbCrLf & indent & Commentstrt1)
            ' These two calls make sure the text begins with a line break plus marker and ends
            ' with a line break, so the closing marker lands on a new line.
            str = CCCStringLibrary.EnsureStringIsEnclosed(str, vbCrLf & indent & Commentstrt1, "")
            str = CCCStringLibrary.EnsureStringIsEnclosed(str, "", vbCrLf)
            ' Trailing spaces are removed again, because markers added to blank lines end in a
            ' space.
            str = RemoveTrainingSpacesFromEachLine(str)
            sb.Append(str)
            sb.AppendLine(indent & Commentstrt3)
            strReturn = sb.ToString
        Else
            strReturn = ""
        End If
        Return strReturn
    End Function
    ''' <summary>
    ''' Makes free text fit inside XML doc comments: "a&lt;b &amp; c" becomes "a{b  c". Trailing
    ''' spaces are then trimmed from each line.
    ''' </summary>
    Protected Overridable Function CleanCommentsText(Text As String) As String
        Text = Text.Replace("<", "{")
        Text = Text.Replace(">", "}")
        Text = Text.Replace("&", "")
        Text = RemoveTrainingSpacesFromEachLine(Text)
        Return Text
    End Function

    ''' <summary>
    ''' Splits on CRLF, trims the end of each piece, joins again with CRLF, and then removes the
    ''' final CRLF that the loop adds after the last piece.
    ''' </summary>
    Protected Overridable Function RemoveTrainingSpacesFromEachLine(Text As String) As String
        Dim strFragments() As String = CCCStringLibrary.SplitDelimitedText(Text, vbCrLf, "", False)
        Text = ""
        For Each frag In strFragments
            frag = frag.TrimEnd
            Text = Text & frag & vbCrLf
        Next
        Text = CCCStringLibrary.EnsureStringIsNotEnclosed(Text, "", vbCrLf)
        Return Text
    End Function

    ''' <summary>
    ''' Fills the table adapter template. The data adapter tag is emptied and the adapter name
    ''' becomes the fixed name plus DataTableAdapter.
    ''' </summary>
    Public Overridable Function GenerateTableAdapterCode() As String

        Dim sTemplate As String = My.Resources.CCCTableAdapterTemplate

        Dim strDataSourceName As String = ""
        If DataSourceRow.DataSourceName.Length Then
            strDataSourceName = DataSourceRow.DataSourceName
        End If
        strDataSourceName = CCCDesignTimeLibrary.FixName(strDataSourceName, True)
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:cccdatasourcename>", strDataSourceName)

        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:dataadaptercode>", "")
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:ccctableadaptername>", strDataSourceName & "DataTableAdapter")

        Dim str As String
        ' Only CCC-prefixed names get the replace-type note. For the others the tag is removed.
        If strDataSourceName.StartsWith("CCC") OrElse strDataSourceName.StartsWith("_CCC") Then
            str = "NOTE: You can use replace the default implementation of this class using CCCReplaceTypeAttribute"
        Else
            str = ""
        End If
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:commentsforccctables>", str)

        sTemplate = ReplaceTagWithCode(sTemplate, vbCrLf + vbCrLf + vbCrLf, vbCrLf + vbCrLf)

        Return sTemplate
    End Function
    ''' <summary>
    ''' Fills the adapter designer template, inserting a parameterless constructor that calls
    ''' MyBase.New as the data adapter code.
    ''' </summary>
    Public Overridable Function GenerateTableAdapterDesignerCode() As String

        Dim sTemplate As String = My.Resources.CCCTableAdapterDesignerTemplate

        Dim sbAttachments As New StringBuilder
        sbAttachments.Append(vbTab & "Public Sub New()").Append(vbCrLf)
        sbAttachments.Append(vbTab & vbTab & "MyBase.New()").Append(vbCrLf)
        sbAttachments.Append(vbTab & "End Sub").Append(vbCrLf)
        sbAttachments.Append(vbCrLf)

        Dim strDataSourceName As String = ""
        If DataSourceRow.DataSourceName.Length Then
            strDataSourceName = DataSourceRow.DataSourceName
        End If
        strDataSourceName = CCCDesignTimeLibrary.FixName(strDataSourceName, True)
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:cccdatasourcename>", strDataSourceName)

        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:dataadaptercode>", sbAttachments.ToString)

        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:ccctableadaptername>", strDataSourceName & "DataTableAdapter")

        sTemplate = ReplaceTagWithCode(sTemplate, vbCrLf + vbCrLf + vbCrLf, vbCrLf + vbCrLf)
        Return sTemplate
    End Function

    ''' <summary>
    ''' Returns the data source's metadata as XML. In XML mode it is a cleaned copy of m_ds.
    ''' Otherwise m_ds is extended with the links where this source is the child.
    ''' </summary>
    Public Overridable Function GenerateDataTableMetaData() As String
        Dim strCode As String
        Dim m_dsEditable As CCCDataSourceDataSetEditable
        If CCCDesignTimeLibrary.UseXMLFilesAsDefinativeSourceOfMetaData = True Then
            ' Works on a copy, so m_ds itself is not changed by the removals below.
            m_dsEditable = TryCast(m_ds.Copy, CCCDataSourceDataSetEditable)
            'Only Export CCC_Columns that are pre-Defined Columns
            Dim ColList As List(Of DataColumn) = CCCDataTable.GetColumns(m_dsEditable.DataSource)
            ' Only CCCDataColumn columns of the data source table are kept in the exported XML.
            For Each col As DataColumn In ColList
                If (TypeOf col Is CCCDataColumn) = False Then
                    m_dsEditable.DataSource.Columns.Remove(col)
                End If
            Next

            Dim ccccols As List(Of CCCDataColumn) = m_dsEditable.DataSource.GetCCCColumns(False)
            For Each col As CCCDataColumn In ccccols
                ' Columns whose descriptive text marks them as temporarily added metadata are
                ' dropped as well.
                If col.DataSourceColumnInfo IsNot Nothing AndAlso col.DataSourceColumnInfo.DescriptiveText = "NOTE: Temp Added Meta Data Column" Then
                    m_dsEditable.DataSource.Columns.Remove(col)
                End If
            Next
            'Spill Guts
            If m_dsEditable.DataSource.Select.FirstOrDefault.DataSourceName.StartsWith("_CCC_", StringComparison.OrdinalIgnoreCase) Then
                ' For _CCC_ sources, a link is removed unless both its parent and child link names
                ' start with _CCC_.
                For Each rLink As CCC_DataSource_LinkRow In m_dsEditable.Links.Select
                    If rLink.ParentDataSourceLinkName.StartsWith("_CCC_", StringComparison.OrdinalIgnoreCase) = False OrElse _
                            rLink.ChildDataSourceLinkName.StartsWith("_CCC_", StringComparison.OrdinalIgnoreCase) = False Then
                        m_dsEditable.Links.RemoveRow(rLink)
                    End If
                Next
            End If
            'BUG-20839 Fix: Generating Duplicate Links when DataSource is edited in Designer
            'Only possible on Meta Data Columns getting a Links updated table.
            'Simple fix is to check that there are not duplicate rows.
            Dim links = m_dsEditable.Links.Select
            ' Removes repeated link IDs and keeps the earliest copy. For links [A, B, A2] where A2
            ' repeats A's ID, i=2 checks indexes 2 (itself, skipped), 1 and 0, finds A and removes
            ' A2.
            If links.Length > 1 Then
                For i = links.Length - 1 To 1 Step -1
                    Dim rLink As CCC_DataSource_LinkRow = links(i)
                    For j = i To 0 Step -1
                        Dim rLink2 As CCC_DataSource_LinkRow = links(j)
                        If rLink IsNot rLink2 Then
                            If rLink.DataSourceLinkID.GetValueOrDefault = rLink2.DataSourceLinkID.GetValueOrDefault Then
                                m_dsEditable.Links.RemoveRow(rLink)
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If
            ' The cleaned copy is serialised as XML.
            strCode = CCCMetaDataLibrary.DataSourceGetXML(m_dsEditable)
        Else
            'Only Want to show the Parent Link Tables that were in the Generated Database, ie only parent Links from 
            '    already Defined Tables in the Generated Database
            '    So, it Needs to already Exist in the Generated
            '    So, It Should only show the Links to the existing Parent DataSources
            '    So, lets create a DBDataSourceSet for generating the Meta Data
            Dim tlink As CCC_DataSource_LinkDataTable = TryCast(DataSourceRow.Table.DataSet.Tables("FENSALIX_DataSource_Link"), CCC_DataSource_LinkDataTable)
            ' The copy holds this source's parent links. Child links come from the full link table
            ' of DataSourceRow's dataset.
            Dim cccDS As CCCDataSourceDataSetEditable = TryCast(m_ds.Copy, CCCDataSourceDataSetEditable)
            ' The link table is looked up by its table name, and only links with this source as
            ' child are considered.
            For Each rlink As CCC_DataSource_LinkRow In tlink.Select.Where(Function(r) r.ChildDataSourceID.GetValueOrDefault = DataSourceRow.DataSourceID.GetValueOrDefault)
                ' A link whose ID is already in the copy is not imported again, so no link appears
                ' twice.
                If cccDS.Links.Select.Where(Function(r As CCC_DataSource_LinkRow) r.DataSourceLinkID.GetValueOrDefault = rlink.DataSourceLinkID.GetValueOrDefault).Count = 0 Then
                    cccDS.Links.ImportRow(rlink)
                End If
            Next
            strCode = CCCMetaDataLibrary.DataSourceGetXML(cccDS)
        End If
        Return strCode
    End Function

    ''' <summary>
    ''' Writes the whole working dataset as delimited text through the serialisation library.
    ''' </summary>
    Public Overridable Function GenerateDataTableMetaDataCSV() As String

        Dim s As New IO.StringWriter
        CCCDataSerializationLibrary.WriteDataSetData(s, m_ds, False, False)
        Return s.ToString

    End Function
    ''' <summary>
    ''' Builds the metadata SQL for m_ds with the given language writer.
    ''' </summary>
    Public Overridable Function GenerateDataTableMetaDataSQL(SQLLanguageWriter As DataAccess.CCCSQLLanguageWriter) As String
        Return GenerateDataTableMetaDataSQLFromDataSource(SQLLanguageWriter, m_ds)
    End Function
    ''' <summary>
    ''' Returns one SQL script that upserts the data source row, deletes stale column rows, upserts
    ''' the columns sorted by name and upserts the links. The stale rows are deleted before the
    ''' columns are written back.
    ''' </summary>
    Public Shared Function GenerateDataTableMetaDataSQLFromDataSource(SQLLanguageWriter As DataAccess.CCCSQLLanguageWriter, dsds As CCCDataSourceDataSetEditable) As String

        ' Makes sure metadata for the IDs in each table is loaded from the DLLs before the table
        ' adapters build SQL from it.
        CCCMetaData.EnsureDataSourcesLoadedFromDLLs(dsds.DataSource.DataSourceID)
        CCCMetaData.EnsureDataSourcesLoadedFromDLLs(dsds.Columns.DataSourceID)
        CCCMetaData.EnsureDataSourcesLoadedFromDLLs(dsds.Links.DataSourceID)

        'Only need to update if it is not yet Defined in the database
        Dim dtSource As CCC_DataSourceDataTable = dsds.DataSource
        ' Identity insert is allowed so the stored IDs are written as they are, not regenerated.
        dtSource.TableAdapter.AllowIdentityInsert = True
        Dim dsr As CCC_DataSourceRow() = dtSource.Select.ToArray
        Dim sql1 As String = dtSource.TableAdapter.BulkInsertOrReplace_GetSQL(dtSource, BulkSQLTemplateType.InsertUpdate, SQLLanguageWriter, Nothing)
        Dim sqlRows1 As String = dtSource.TableAdapter.BulkInsertOrReplace_GetRowsSQL(dtSource, dsr, Nothing, Nothing, SQLLanguageWriter, Nothing)
        ' The bulk SQL template has a <VALUES> placeholder that receives the generated row value
        ' lists.
        Dim replace1 As String = sql1.Replace("<VALUES>", sqlRows1)

        Dim dtEditable As CCC_DataSource_ColumnDataTable = dsds.Columns
        dtEditable.TableAdapter.AllowIdentityInsert = True
        ' Columns are sorted by name so the generated script lists them in a stable order.
        Dim dsrc1 As CCC_DataSource_ColumnRow() = (
            From col In dtEditable.Select Order By col.DataSourceColumnName
            ).ToArray
        Dim sql2 As String = dtEditable.TableAdapter.BulkInsertOrReplace_GetSQL(dtEditable, BulkSQLTemplateType.InsertUpdate, SQLLanguageWriter, Nothing)
        Dim sqlRows As String = dtEditable.TableAdapter.BulkInsertOrReplace_GetRowsSQL(dtEditable, dsrc1, Nothing, Nothing, SQLLanguageWriter, Nothing)
        ' With no columns, the column upsert is left out instead of emitting a template with no
        ' rows.
        Dim replace2 As String = If(dsrc1.Length > 0, sql2.Replace("<VALUES>", sqlRows), "")

        'Ensure the links are up to date for 
        Dim sqllinks1 As String = ""
        Dim dt2 As CCC_DataSource_LinkDataTable = dsds.Links
        dt2.TableAdapter.AllowIdentityInsert = True
        Dim dsrl2 As CCC_DataSource_LinkRow() = dt2.Select.ToArray
        ' Link SQL is emitted only when there are links; otherwise sqllinks1 stays empty.
        If dsrl2.Count > 0 Then
            Dim sql3 As String = dt2.TableAdapter.BulkInsertOrReplace_GetSQL(dt2, BulkSQLTemplateType.InsertUpdate, SQLLanguageWriter, Nothing)
            Dim sqlrowsl1 As String = dt2.TableAdapter.BulkInsertOrReplace_GetRowsSQL(dt2, dsrl2, Nothing, Nothing, SQLLanguageWriter, Nothing)
            sqllinks1 = sql3.Replace("<VALUES>", sqlrowsl1)
        End If

        'Delete the Columns no longer used.
        '***************************************************************************************************
        Dim sbColList As New StringBuilder
        Dim sbColListIDs As New StringBuilder
        ' Builds two quoted lists, one of column names and one of column IDs, for the NOT IN
        ' deletes. Quotes in names are doubled, so O'Brien becomes 'O''Brien'.
        For Each col In dtEditable.SelectOrdered
            If sbColList.Length > 0 Then
                sbColList.Append(",")
            End If
            sbColList.Append("'").Append(Strings.Replace(col.DataSourceColumnName, "'", "''")).Append("'")
            If sbColListIDs.Length > 0 Then
                sbColListIDs.Append(",")
            End If
            sbColListIDs.Append("'").Append(col.DataSourceColumnID).Append("'")
        Next
        ' The data source ID is taken from the first data source row and used in every delete.
        Dim DataSourceID As Guid = dsr.FirstOrDefault.DataSourceID.GetValueOrDefault
        Dim SQLDeleteOld As String
        ' With no columns, every column and column option row of the data source is deleted.
        ' Otherwise only rows whose name is not in the list are deleted, plus column rows whose ID
        ' is not in the ID list.
        If sbColList.Length = 0 Then
            SQLDeleteOld = "DELETE FROM _CCC_DataSource_Column WHERE DataSourceID = '" & DataSourceID.ToString & "';" &
                vbCrLf & "DELETE FROM _CCC_DataSource_Column_Options WHERE DataSourceID = '" & DataSourceID.ToString & "';"
        Else
            SQLDeleteOld = "DELETE FROM _CCC_DataSource_Column WHERE DataSourceID = '" & DataSourceID.ToString &
                "' AND DataSourceColumnName NOT IN (" & sbColList.ToString & ");" &
                vbCrLf & "DELETE FROM _CCC_DataSource_Column_Options WHERE DataSourceID = '" & DataSourceID.ToString &
                "' AND DataSourceColumnName NOT IN (" & sbColList.ToString & ");" &
                vbCrLf & "DELETE FROM _CCC_DataSource_Column WHERE DataSourceID = '" & DataSourceID.ToString &
                "' AND DataSourceColumnID NOT IN (" & sbColListIDs.ToString & ");"
        End If
        '***************************************************************************************************
        Dim sql As String =
            replace1 & vbCrLf &
            vbCrLf & SQLDeleteOld & vbCrLf &
            vbCrLf & replace2 & vbCrLf &
                vbCrLf & sqllinks1 & vbCrLf

        ' The parts are joined with blank lines in the order: source upsert, deletes, columns,
        ' links.
        Return sql
    End Function
    ''' <summary>
    ''' For VB an enum name, when set, replaces the column's CodeDataType. TypeScript uses its own
    ''' mapping.
    ''' </summary>
    Protected Overridable Function GetPropertyType(col As CCC_DataSource_ColumnRow, CodeType As CodeType) As String
        Dim PropertyType As String
        If CodeType = CodeType.TypeScript Then
            PropertyType = GetPropertyTypeForTypeScript(col)
        Else
            'VB Code
            Dim tn As String = col.CodeDataType
            If Len(col.EnumName) > 0 Then
                PropertyType = col.EnumName
            Else
                PropertyType = tn
            End If
        End If
        Return PropertyType
    End Function

    ''' <summary>
    ''' Fills the TypeScript data table template with the name fixed without the flag used for VB,
    ''' and with all underscores removed.
    ''' </summary>
    Public Overridable Function GenerateTypeScriptDataTableCode() As String

        Dim sTemplate As String = My.Resources.CCCTypeScriptDataTableTemplate

        Dim strDataSourceName As String = ""
        If DataSourceRow.DataSourceName.Length Then
            strDataSourceName = DataSourceRow.DataSourceName
        End If
        strDataSourceName = CCCDesignTimeLibrary.FixName(strDataSourceName, False)
        'No Underscores in the Typescript file.
        strDataSourceName = strDataSourceName.Replace("_", "")
        ' For example, a fixed name Order_Line becomes OrderLine, so the TypeScript class name has
        ' no underscores.
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:cccdatasourcename>", strDataSourceName)

        sTemplate = ReplaceTagWithCode(sTemplate, vbCrLf + vbCrLf + vbCrLf, vbCrLf + vbCrLf)

        Return sTemplate
    End Function

    ''' <summary>
    ''' Builds the TypeScript designer class: imports, header, microservice getter, column-name
    ''' getters, row primary key getter and optional row properties. It uses the same column filter
    ''' and name order as the VB designer.
    ''' </summary>
    Public Overridable Function GenerateTypeScriptDataTableDesignerCode() As String

        Dim cols = m_ds.Columns.Select.Where(
            Function(r)
                Return r.DataSourceID.GetValueOrDefault = m_row.DataSourceID.GetValueOrDefault AndAlso
                        CCC_DataSource_ColumnDataTable.ShouldGenerateCode(r)
            End Function
            ).OrderBy(Function(r) r.DataSourceColumnName)
        'Column List Filters specific to certain Table Types and Table 
        If m_row.DataSourceID.ToString = "8036df65-0e3f-412e-a0fc-ac5df3d734e6" Then
            'CCC_Control Control Codes need to only generate Properties, not Method/Value types
            cols = cols.Where(
                        Function(r)
                            ' For the one data source whose ID is compared above, columns starting
                            ' with Label are dropped, and so are columns starting with Text other
                            ' than TextAlignID.
                            Return (r.DataSourceColumnName.StartsWith("Label") = False) _
                                AndAlso ((r.DataSourceColumnName.StartsWith("Text") = False) _
                                OrElse r.DataSourceColumnName = "TextAlignID")
                        End Function).OrderBy(Function(r) r.DataSourceColumnName)
        End If

        Dim sTemplate As String


        ' One TypeScript designer template serves all sources. There is no message-store variant
        ' here.
        sTemplate = My.Resources.CCCTypeScriptDataTableDesignerTemplate

        '----------------------------------------------------------
        'Replace Tokens with Code
        '
        'Replace Data Source Name
        Dim Name As String = ""
        If DataSourceRow.DataSourceName.Length Then
            Name = DataSourceRow.DataSourceName
        End If
        Name = CCCDesignTimeLibrary.FixName(Name, False)
        'No Underscores in the Typescript file.
        Name = Name.Replace("_", "")
        ' Chooses the import paths below: CCC-prefixed tables import base types from two levels
        ' up, the others from a _CCC folder three levels up.
        Dim NeedCCCHelp As Boolean = Name.StartsWith("CCC") Or Name.StartsWith("_CCC")

        'Add the Current Date and Version String
        Dim GeneratedInfo As String
        ' As in the VB header, the time and assembly version change on every run.
        GeneratedInfo = String.Format(" *    Generated Date:{0}{1}", Now, vbCrLf)
        GeneratedInfo = GeneratedInfo & String.Format(" *    CCCDesignTimeTool version:{0}{1}", Reflection.Assembly.GetExecutingAssembly.GetName.Version, vbCrLf)
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:generateinfo>", GeneratedInfo)

        Dim StrImportCCCTypes As String
        If NeedCCCHelp Then
            StrImportCCCTypes = "import { CCCbaseDataTable } from '../../CCCbaseDataTable.js'" & vbCrLf &
                                "import { CCCDataRow } from '../../CCCDataRow.js'"
        Else
            StrImportCCCTypes = "import { CCCbaseDataTable } from '../../../_CCC/CCCbaseDataTable.js'" & vbCrLf &
                                "import { CCCDataRow } from '../../../_CCC/CCCDataRow.js'"
        End If
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:importstatements>", StrImportCCCTypes)
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:cccdatasourcename>", Name)

        'Replace Generated Info - DataSourceUID
        sTemplate = Me.ReplaceTagWithCode(sTemplate, "<cccgen:datasourceid>", DataSourceRow.DataSourceID.ToString)

        Dim sMicroService As String = ""
        ' The MicroService getter is emitted only when the value is not blank. It returns the name
        ' in lower case.
        If Not CCCBlankLibrary.IsBlank(DataSourceRow.MicroService) Then
            sMicroService = "  get MicroService (): string {" & vbCrLf &
                            "    return '" & DataSourceRow.MicroService.ToLower & "'" & vbCrLf &
                            "  }"
        End If

        'Replace Microservice into the Template ***************************************************************************
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:microservice>", sMicroService)
        'Replace Microservice into the Template ***************************************************************************

        'Replace Summary Help 
        Dim strSummaryHelp As String = GetDescriptiveTextDS(DataSourceRow, CodeType.TypeScript)
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:cccdatasourcesummaryhelp>", strSummaryHelp)

        '----------------------------------------------------------
        'Do Column Try Parse String Or Node Text
        '
        Dim sb As New StringBuilder

        ' Each column gets a getter returning its raw database column name, for example "get
        ' OrderDateColumn (): string { return 'Order Date' }".
        For Each r As CCC_DataSource_ColumnRow In cols
            Dim colName As String = CCCDesignTimeLibrary.FixName(r.DataSourceColumnName, False)
            'No Underscores in the Typescript file.
            colName = colName.Replace("_", "")
            sb.Append(GetDescriptiveTextDSC(r, CodeType.TypeScript))
            sb.AppendFormat("  get {0}Column (): string ", colName)
            sb.AppendFormat("{{ return '{0}' }}{1}", r.DataSourceColumnName, vbCrLf)
        Next

        'Replace Column Property declarations
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:columnproperties>", sb.ToString)


        Dim PKFN As String = ""
        ' RowPrimaryKey returns the property only when exactly one column is a key. With no key or
        ' a composite key it returns null.
        Dim colpk = cols.Where(Function(row) row.IsPrimaryKey.GetValueOrDefault)
        If colpk.Count = 1 Then
            Dim PropName As String = CCCDesignTimeLibrary.FixName(colpk(0).DataSourceColumnName, False)
            'No Underscores in the Typescript file.
            PropName = PropName.Replace("_", "")
            PKFN = String.Format("  get RowPrimaryKey (): any {{ return this.{0} }}", PropName)
        Else
            PKFN = String.Format("  get RowPrimaryKey (): any {{ return null }}")
        End If
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:rowprimarykey>", PKFN)


        '----------------------------------------------------------
        'Do Column Declarations
        '
        sb = New StringBuilder
        ' Row properties are optional TypeScript fields typed by GetPropertyTypeForTypeScript, for
        ' example "OrderDate?: Date".
        For Each r As CCC_DataSource_ColumnRow In cols
            Dim colName As String = CCCDesignTimeLibrary.FixName(r.DataSourceColumnName, False)
            'No Underscores in the Typescript file.
            colName = colName.Replace("_", "")
            Dim PropertyType As String = GetPropertyType(r, CodeType.TypeScript)
            sb.Append(GetDescriptiveTextDSC(r, CodeType.TypeScript))
            sb.AppendFormat("  {0}?: {1}{2}", colName, PropertyType, vbCrLf)
        Next

        'Replace Column Declaration methods
        sTemplate = ReplaceTagWithCode(sTemplate, "<cccgen:rowproperties>", sb.ToString)


        sTemplate = ReplaceTagWithCode(sTemplate, vbCrLf + vbCrLf + vbCrLf, vbCrLf + vbCrLf)

        Return sTemplate
    End Function
    ''' <summary>
    ''' Maps a .NET type name to a TypeScript type by case-insensitive comparison with names such as
    ''' System.Int32. Enum names are not considered here.
    ''' </summary>
    Protected Overridable Function GetPropertyTypeForTypeScript(col As CCC_DataSource_ColumnRow) As String
        Dim PropertyType As String

        Dim tn As String = col.CodeDataType
        ' An empty CodeDataType gives Nothing, so the emitted field has no type text after the
        ' colon.
        If Len(tn) = 0 Then
            PropertyType = Nothing
        ElseIf (String.Compare(tn, GetType(String).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            PropertyType = "string"
        ElseIf (String.Compare(tn, GetType(Int32).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            PropertyType = "number"
        ElseIf (String.Compare(tn, GetType(Int16).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            PropertyType = "number"
        ElseIf (String.Compare(tn, GetType(Int64).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            PropertyType = "number"
        ElseIf (String.Compare(tn, GetType(Byte).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            PropertyType = "number"
        ElseIf (String.Compare(tn, GetType(Single).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            PropertyType = "number"
        ElseIf (String.Compare(tn, GetType(Double).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            PropertyType = "number"
        ElseIf (String.Compare(tn, GetType(System.Boolean).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            PropertyType = "boolean"
        ElseIf (String.Compare(tn, GetType(Guid).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            ' Guids are carried as strings in TypeScript.
            PropertyType = "string"
        ElseIf (String.Compare(tn, GetType(Date).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            PropertyType = "Date"
        ElseIf (String.Compare(tn, GetType(Decimal).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            PropertyType = "number"
        ElseIf (String.Compare(tn, GetType(TimeSpan).ToString, StringComparison.OrdinalIgnoreCase) = 0) Then
            ' TimeSpan columns are mapped to Date, as DateTime columns are.
            PropertyType = "Date"
        ElseIf (String.Compare(tn, "System.Byte()", StringComparison.OrdinalIgnoreCase) = 0) Then
            ' Byte arrays, written as System.Byte(), map to Blob.
            PropertyType = "Blob"
        Else
            ' Any type name not listed falls back to string.
            PropertyType = "string"
        End If
        Return PropertyType
    End Function
    ''' <summary>
    ''' Replaces every occurrence of Tag ignoring letter case. A Nothing replacement counts as
    ''' empty, so the tag is removed.
    ''' </summary>
    Protected Overridable Function ReplaceTagWithCode(CodeBody As String, Tag As String, TagReplacement As String) As String

        'Allow NULL Input from Replacements , but have to avoid Replacement result of CCCNULL
        If TagReplacement Is Nothing Then
            TagReplacement = ""
        End If

        'Remove Extra Line Break if It Makes Code Look Better
        'Fix Removal of Extra Line break if Replacement ends in a Line break and TAG Line 
        If TagReplacement.EndsWith(vbCrLf) Then
            ' When the replacement already ends in a line break, the tag together with its own
            ' line break is replaced first, so the template's break after the tag is not doubled.
            CodeBody = Strings.Replace(CodeBody, Tag & vbCrLf, TagReplacement, 1, -1, CompareMethod.Text)
        End If

        CodeBody = Strings.Replace(CodeBody, Tag, TagReplacement, 1, -1, CompareMethod.Text)
        Return CodeBody
    End Function

    ''' <summary>
    ''' A shared override for the data file size limit. Every instance of this class uses the same
    ''' value.
    ''' </summary>
    Private Shared _MaxFileSizeInBytes As Integer?
    Public Shared Property MaxFileSizeInBytes As Integer?
        Get
            Return _MaxFileSizeInBytes
        End Get
        Set(value As Integer?)
            _MaxFileSizeInBytes = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the override, or 45 * 1024 * 1024 = 47,185,920 when none is set.
    ''' </summary>
    Public Shared Function GetMaxFileSizeInBytes() As Integer
        If MaxFileSizeInBytes.HasValue Then
            Return MaxFileSizeInBytes.Value
        End If
        Return 45 * 1024 * 1024
    End Function
    ''' <summary>
    ''' 'BUG 23059 - Differential Data Source specific data scripts to be generated at start of build
    ''' </summary>
    Public Overridable Function GenerateSQLDataJSON(
        t As CCCDataTable, v As CCCDataViewDataSet, TimeWasUpdated As Date, strFolder As String, strVersionAndDate As String,
        rules As CCCBrokenRulesList) As String

        ' Pages the filtered data out as JSON files. Each file holds one batch, with a batch size
        ' estimated so a file stays under GetMaxFileSizeInBytes.
        Dim DataSourceName As String = t.DataSourceDefinitionRow.DataSourceName
        ' The adapter's script batch size is the fallback when the sample below cannot be taken.
        Dim BatchSize As Integer = t.TableAdapter.GetBatchSizeForDataScripts
        Dim intFileNumber As Integer = 1
        Dim intRowsSoFar As Integer = 0
        Dim intCurrentRow As Integer = intRowsSoFar + 1
        Dim MaxFileSizeInBytes As Integer = GetMaxFileSizeInBytes()


        'Check File Size Of a JSON file, so to avoid File Size errors on Azure 
        t.Clear()
        ' Loads a 100-row sample starting at row 1 to measure the JSON size per row.
        t.TableAdapter.Load(t, v, Nothing, 1, 100)
        Dim OptimalBatchSize As Integer? = Nothing
        ' The estimate is used only when a full 100 rows came back. A smaller source keeps the
        ' adapter's batch size.
        If t.Rows.Count = 100 Then
            Dim StringOutputJSON As String = CCCDataSerializationLibraryJSON.GetStringFromValue(t, Nothing)
            Dim AvgFileSizeOf100Rows As Double = StringOutputJSON.Length / 100
            Dim OptimalRowCount As Double = MaxFileSizeInBytes / AvgFileSizeOf100Rows
            ' Example: 200,000 characters for 100 rows gives 2,000 per row; 47,185,920 / 2,000 =
            ' 23,592.96, times 0.9 = 21,233.66, stored in the Integer? as 21,234.
            OptimalBatchSize = OptimalRowCount * 0.9 ' safety margin
        End If
        If OptimalBatchSize IsNot Nothing Then
            BatchSize = OptimalBatchSize
        End If


        'Load the Data to be Saved to Disk, one batch at a time, making sure the Json file does not exceed the File Size Limitation
        t.Clear()
        ' Row numbers start at 1 and advance by BatchSize, so with 500 the batches start at rows
        ' 1, 501, 1001 and so on, until a load returns no rows.
        t.TableAdapter.Load(t, v, Nothing, intCurrentRow, BatchSize)
        While t.Rows.Count > 0

            'Write the Script to Disk
            Dim strOutputJSON As String
            strOutputJSON = CCCDataSerializationLibraryJSON.GetStringFromValue(t, Nothing)
            ' The first file is Name plus strVersionAndDate plus .data.json. Later files insert
            ' _2, _3 and so on after the name.
            Dim filepath = strFolder & "\" & DataSourceName
            If intFileNumber > 1 Then
                filepath = filepath & "_" & intFileNumber.ToString
            End If
            filepath = filepath & strVersionAndDate & ".data.json"
            System.IO.File.WriteAllText(filepath, strOutputJSON)

            'Increment the number of rows saved to disk so far:
            intRowsSoFar += t.Rows.Count

            'Increment the File Name Number
            intFileNumber += 1

            ' The loop continues with a fresh table built from the same definition. UserProps and
            ' AllowIdentityInsert are carried over, and the old table is cleared and disposed.
            Dim t2 As CCCDataTable = CCCDataTableFactory.CreateDataTable(t.DataSourceDefinition)
            t2.UserProps = t.UserProps
            t2.TableAdapter.AllowIdentityInsert = t.TableAdapter.AllowIdentityInsert
            t.Clear()
            t.Dispose()
            t = t2
            'Load the next batch of Data to be Saved to Disk
            intCurrentRow += BatchSize
            ' The reassignment only changes the local parameter, so the caller keeps its own
            ' reference.
            t.TableAdapter.Load(t, v, Nothing, intCurrentRow, BatchSize)
        End While

        ' The returned summary gives the name and the number of rows written over all files.
        Return " - " & DataSourceName & " " & intRowsSoFar & " row(s)"

    End Function

    ''' <summary>
    ''' Pages the filtered data out as insert/update scripts for both SQL Server and MySQL. Batches
    ''' are added to a pair of buffers, which are flushed to numbered files when the next batch
    ''' would push the larger one past the size limit.
    ''' </summary>
    Public Overridable Function GenerateSQLDataScript(
        t As CCCDataTable, v As CCCDataViewDataSet, TimeWasUpdated As Date, strFolder As String, strVersionAndDate As String,
        rules As CCCBrokenRulesList) As String

        Dim sbSQL As New StringBuilder
        Dim sbMySQL As New StringBuilder
        Dim DataSourceName As String = t.DataSourceDefinitionRow.DataSourceName
        Dim strFilePathBase As String = strFolder & "\" & DataSourceName

        'Create a SQL Server and a MySQL Language Writer
        Dim SQLWriter As DataAccess.CCCSQLLanguageWriter = CCCObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter)(t)
        ' A second writer is built for the same table and later given MySQL connection info, so
        ' the same rows produce MySQL syntax.
        Dim MySQLWriter As DataAccess.CCCSQLLanguageWriter = CCCObjectFactory.CreateObject(Of DataAccess.CCCSQLLanguageWriter)(t)
        Dim MainDBInfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo
        SQLWriter.SetDBInfo(CCCDatabaseConnectInfo.MainSystemDatabaseDBInfo)
        ' The MySQL info copies the main database details and changes only the provider name and
        ' connection status, so no connection is needed to render SQL.
        Dim MySQLDBInfo As New CCCDatabaseConnectInfo(MainDBInfo.LogicalDatabaseName, MainDBInfo.ServerName, MainDBInfo.PhysicalDatabaseName, MainDBInfo.UseTrustedConnection, MainDBInfo.LoginName, MainDBInfo.Password)
        MySQLDBInfo.ProviderName = "MySql.Data.MySqlClient"
        MySQLDBInfo.DBConnectionStatus = DBConnectionStatus.Untested
        MySQLWriter.SetDBInfo(MySQLDBInfo)

        ' Each template is built once, with a <VALUES> placeholder filled per batch below.
        Dim SQLTemplate As String = t.TableAdapter.BulkInsertOrReplace_GetSQL(t, BulkSQLTemplateType.InsertUpdate, SQLWriter, v)
        Dim MySQLTemplate As String = t.TableAdapter.BulkInsertOrReplace_GetSQL(t, BulkSQLTemplateType.InsertUpdate, MySQLWriter, v)
        ' With an identity primary key, MySQL's NO_AUTO_VALUE_ON_ZERO mode is set so an explicit 0
        ' in the key is stored as 0 instead of taking a new auto-increment value.
        If DataSourceDataSet.Columns.IsPrimaryKeyAnIdentityColumn() Then
            MySQLTemplate = "SET SESSION SQL_MODE = 'NO_AUTO_VALUE_ON_ZERO';" & vbCrLf & MySQLTemplate
        End If

        Dim intCurrentRow As Integer = 1
        Dim BatchSize As Integer = t.TableAdapter.GetBatchSizeForDataScripts
        Dim intRowsSoFar As Integer = 0
        Dim intFileNumber As Integer = 1

        'Load the Data to be Saved to Disk, one batch at a time
        t.TableAdapter.Load(t, v, Nothing, intCurrentRow, BatchSize)
        ' Each iteration renders the loaded batch for both dialects, then loads the next batch
        ' into a fresh table, as in GenerateSQLDataJSON.
        While t.Rows.Count > 0
            ' The rows are rendered once per writer from the same loaded batch.
            Dim RowsSQL As String = t.TableAdapter.BulkInsertOrReplace_GetRowsSQL(t, t.GetCCCDataRows().ToArray, Nothing, Nothing, SQLWriter, v)
            Dim RowsMySQL As String = t.TableAdapter.BulkInsertOrReplace_GetRowsSQL(t, t.GetCCCDataRows().ToArray, Nothing, Nothing, MySQLWriter, v)
            Dim strSQL As String = SQLTemplate.Replace("<VALUES>", RowsSQL)
            Dim strMySQL As String = MySQLTemplate.Replace("<VALUES>", RowsMySQL)
            ' For SQL Server, explicit identity values need the identity-insert wrapper when the
            ' table has an identity key and identity insert is allowed.
            If t.FindIdentityPKColumn() IsNot Nothing AndAlso t.TableAdapter.AllowIdentityInsert Then
                strSQL = t.TableAdapter.SQLLanguageWriter.SQLLanguageFormatter.SurroundWithIdentityInsert(strSQL, t.DataSourceDefinition.DataSourceRow.DataSourceName)
            End If
            strSQL = strSQL.Trim
            strMySQL = strMySQL.Trim
            ' Each SQL Server batch ends with GO, and each MySQL batch with $$, the delimiter
            ' declared in the MySQL file header.
            strSQL &= vbCrLf & vbCrLf & "GO" & vbCrLf & vbCrLf
            strMySQL &= vbCrLf & vbCrLf & "$$" & vbCrLf & vbCrLf

            'Start a new file when the current one would exceed the File Size Limitation
            Dim intNewLength As Integer = sbSQL.Length + strSQL.Length
            ' The size check uses the larger of the two prospective buffers, so both dialects
            ' split at the same batch and keep matching file numbers.
            If intNewLength < sbMySQL.Length + strMySQL.Length Then
                intNewLength = sbMySQL.Length + strMySQL.Length
            End If
            Dim intMaxFileSize As Integer = GetMaxFileSizeInBytes()
            ' When adding the batch would pass the limit, the current buffers are written, the
            ' file number goes up and the new buffers start with this batch.
            If intNewLength > intMaxFileSize Then
                GenerateSQLDataScript_Write(intRowsSoFar, False, sbSQL, intFileNumber, strFilePathBase, TimeWasUpdated, strVersionAndDate, ".data.sql", rules)
                GenerateSQLDataScript_Write(intRowsSoFar, True, sbMySQL, intFileNumber, strFilePathBase, TimeWasUpdated, strVersionAndDate, ".data.mysql", rules)
                intFileNumber += 1
                intRowsSoFar += t.Rows.Count
                sbSQL.Length = 0
                sbMySQL.Length = 0
                sbSQL.Append(strSQL)
                sbMySQL.Append(strMySQL)
            Else
                intRowsSoFar += t.Rows.Count
                sbSQL.Append(strSQL)
                sbMySQL.Append(strMySQL)
            End If

            Dim t2 As CCCDataTable = CCCDataTableFactory.CreateDataTable(t.DataSourceDefinition)
            t2.UserProps = t.UserProps
            t2.TableAdapter.AllowIdentityInsert = t.TableAdapter.AllowIdentityInsert
            t.Clear()
            t.Dispose()
            t = t2
            'Load the next batch of Data to be Saved to Disk
            intCurrentRow += BatchSize
            t.TableAdapter.Load(t, v, Nothing, intCurrentRow, BatchSize)
        End While

        ' After the last batch, any text still buffered is written as the final pair of files.
        If sbSQL.Length > 0 Then
            GenerateSQLDataScript_Write(intRowsSoFar, False, sbSQL, intFileNumber, strFilePathBase, TimeWasUpdated, strVersionAndDate, ".data.sql", rules)
            GenerateSQLDataScript_Write(intRowsSoFar, True, sbMySQL, intFileNumber, strFilePathBase, TimeWasUpdated, strVersionAndDate, ".data.mysql", rules)
        End If

        Return " - " & DataSourceName & " " & intRowsSoFar & " row(s)"

    End Function

    ''' <summary>
    ''' Adds a header with the row count and update time, wraps MySQL text in DELIMITER $$ ...
    ''' DELIMITER ;, builds the numbered file name and always overwrites the file.
    ''' </summary>
    Public Overridable Sub GenerateSQLDataScript_Write(intRowsSoFar As Integer, IsMySQL As Boolean, sb As StringBuilder, intFileNumber As Integer,
        strFilePathBase As String, TimeWasUpdated As Date, strVersionAndDate As String, strFileExtension As String, rules As CCCBrokenRulesList)

        Dim strHeader As String = "-- " & intRowsSoFar.ToString & " Rows of Data updated on " & TimeWasUpdated.ToString & vbCrLf
        If IsMySQL Then
            strHeader &= "DELIMITER $$" & vbCrLf
        End If
        ' The header is inserted at the front of the caller's buffer, so the StringBuilder passed
        ' in is changed.
        sb.Insert(0, strHeader)
        If IsMySQL Then
            sb.Append("DELIMITER ;")
        End If
        Dim filepath As String = strFilePathBase
        ' File names follow the JSON scheme: no suffix for file 1, then _2, _3 and so on, followed
        ' by strVersionAndDate and the extension.
        If intFileNumber > 1 Then
            filepath = filepath & "_" & intFileNumber.ToString
        End If
        filepath = filepath & strVersionAndDate & strFileExtension
        AttemptToWriteCode(sb.ToString, filepath, OverwriteExistingCode.Always, rules)
    End Sub

    ''' <summary>
    ''' Decides whether to write NewCode to CodePath and returns True only when it was written. The
    ''' target directory is created first, even when nothing is written.
    ''' </summary>
    Public Overridable Function AttemptToWriteCode(NewCode As String, CodePath As String, OverwriteExistingCodeFile As OverwriteExistingCode, Rules As CCCBrokenRulesList) As Boolean
        Dim CodeWasWritten As Boolean = False
        Dim OldCode As String = ""
        If System.IO.File.Exists(CodePath) Then
            OldCode = System.IO.File.ReadAllText(CodePath)
        End If
        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(CodePath))
        Dim DoWrite As Boolean
        ' Always writes. Never writes only when there is no existing file or it is empty.
        ' WhenChanged writes only when IsCodeTheSame finds a difference. Any other mode leaves
        ' DoWrite False.
        If OverwriteExistingCodeFile = OverwriteExistingCode.Always Then
            DoWrite = True
        ElseIf OverwriteExistingCodeFile = OverwriteExistingCode.Never Then
            If Len(OldCode) > 0 Then
                DoWrite = False
            Else
                DoWrite = True
            End If
        ElseIf OverwriteExistingCodeFile = OverwriteExistingCode.WhenChanged Then
            If IsCodeTheSame(OldCode, NewCode) Then
                DoWrite = False
            Else
                DoWrite = True
            End If
        End If
        If DoWrite Then
            System.IO.File.WriteAllText(CodePath, NewCode)
            CodeWasWritten = True
        End If
        Return CodeWasWritten
    End Function

    Public Shared Function IsCodeTheSame(OldCode As String, NewCode As String) As Boolean
        OldCode = OldCode.ToLower
        NewCode = NewCode.ToLower
        OldCode = OldCode.Replace(vbTab, " ")
        NewCode = NewCode.Replace(vbTab, " ")
        ' Two passes of pair collapsing shrink up to four line breaks in a row to one. For
        ' example, four become two and then one, and five become three and then two.
        OldCode = OldCode.Replace(vbCrLf & vbCrLf, vbCrLf)
        OldCode = OldCode.Replace(vbCrLf & vbCrLf, vbCrLf)
        NewCode = NewCode.Replace(vbCrLf & vbCrLf, vbCrLf)
        NewCode = NewCode.Replace(vbCrLf & vbCrLf, vbCrLf)
        'Ignore the auto generated header
        If OldCode.Contains("</autogenerated>") Then
            ' The text is cut from the marker onward, so header contents such as the generation
            ' time do not count as a change.
            OldCode = OldCode.Substring(OldCode.IndexOf("</autogenerated>"))
        End If
        If NewCode.Contains("</autogenerated>") Then
            NewCode = NewCode.Substring(NewCode.IndexOf("</autogenerated>"))
        End If
        Return OldCode = NewCode
    End Function

    ''' <summary>
    ''' This pattern has no dots or colons, so a time stamp stays a single dot-separated part of a
    ''' file name and can be used in a path.
    ''' </summary>
    Private Shared Property DateFormatForDataScriptFileNames As String = "yyyy-MM-ddTHH-mm-ss"
    ''' <summary>
    ''' 'BUG 23059 - Differential Data Source specific data scripts to be generated at start of build
    ''' </summary>
    Public Overridable Function UpdateDataScripts(DataRow As DataSourceAndCodeRow, strFolder As String, rules As CCCBrokenRulesList) As String
        ' Builds a filtered view of the source's data and writes delta files. Files already in
        ' strFolder decide the next file number and the modified-since time, so each call adds
        ' only rows changed since the latest stamped file.
        Dim DataSourceName As String = DataRow.DataSourceName

        'Initialise the Code Generator
        Me.initialise(DataRow)

        'Create the Data Source Row
        Dim TimeWasUpdated As Date = CCCDateTimeLibrary.Now
        Dim LastModifiedTime As Nullable(Of Date) = Nothing
        Dim LastFileNumber As Nullable(Of Integer) = Nothing
        Dim DSDS As CCCDataSourceDataSet
        Dim DS As CCCDataSourceDataSetEditable = Me.DataSourceDataSet
        ' When the copied working set has columns, the data source set is built from it. Otherwise
        ' the metadata is loaded by the row's ID.
        If DS.Columns.Count > 0 Then
            'Browsing Meta Data from CCCToolsAndBuildProcess
            DSDS = Me.GetCCCDataSourceDataSet(DS)
        Else
            DSDS = CCCMetaData.GetDataSource(DataRow.DataSourceID.Value)
        End If
        Dim DSR As CCC_DataSourceRow = DSDS.DataSourceRow
        'Create The Data Table
        Dim DT As CCCDataTable = CCCDataTableFactory.CreateDataTable(DSDS)
        ' The new table takes the user properties of the row's own table.
        DT.UserProps = DataRow.Table.UserProps

        'Create the Filter for the Data Source
        Dim dvds As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(DT)
        ' Identity insert is allowed so stored key values are scripted as they are.
        DT.TableAdapter.AllowIdentityInsert = True
        dvds.Columns.AddDBColumns()
        dvds.Columns.AddDescriptionColumns()
        Dim PrimaryKeyColumns As DataColumn() = DT.PrimaryKey
        ' A single-column primary key sets an ascending sort, so the paged loads return rows in
        ' key order.
        If PrimaryKeyColumns.Length = 1 Then
            dvds.SortOrders.SetColumnSortOrder(SortDirection.Ascending, PrimaryKeyColumns(0))
        End If
        Dim DataFromFileExt As String = "data.sql"
        ' The extension that is scanned for, and the result returned, follow the JSON-or-SQL
        ' setting.
        If CCCSQLUpgradeLibrary.DataFromFileTypeUseJson Then
            DataFromFileExt = "data.json"
        End If

        'Create a Filter which gets the data modifed since the last time the data was generated.
        Dim Col As CCCDataColumn = TryCast(CCCDataSetLibrary.FindModifiedDateAuditColumn(DT), CCCDataColumn)
        ' The scan runs only when the table has a modified-date audit column. Without one, no time
        ' filter is set and the files carry no number or stamp.
        If Col IsNot Nothing Then
            'for each data source define the start row by finding all files for the data source  and reading the start number from each file. 
            'select the greatest number.
            'e.g. APPLICATION_1.data.sql
            For Each filepath In System.IO.Directory.GetFiles(strFolder, DataSourceName & "*." & DataFromFileExt, System.IO.SearchOption.TopDirectoryOnly)
                ' For Orders.3.<stamp>.data.sql the name prefix and extension are stripped,
                ' leaving "3.<stamp>", which splits into a file number and a time stamp.
                Dim arrFilename() As String = CCCStringLibrary.EnsureStringIsNotEnclosed(
                    CCCStringLibrary.EnsureStringIsNotEnclosed(System.IO.Path.GetFileName(filepath).Replace(DataSourceName & ".", ""), "", "." & DataFromFileExt),
                    "", DataFromFileExt).Split(".")
                ' Any other shape is skipped. For example, a split file
                ' Orders_2.3.<stamp>.data.sql leaves "Orders_2.3.<stamp>", which has three parts.
                If arrFilename.Length = 2 Then
                    Dim intFileNumber = CCCDataTypeConverter.TryConvert(Of Nullable(Of Integer))(arrFilename(0))
                    Dim timeModifiedAsInt70 As Nullable(Of Date)
                    Dim timeModifiedAsDate As Date
                    ' The stamp must match the file-name format exactly, using the invariant
                    ' culture. Otherwise the file is ignored.
                    If Date.TryParseExact(arrFilename(1), DateFormatForDataScriptFileNames, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, timeModifiedAsDate) Then
                        timeModifiedAsInt70 = timeModifiedAsDate
                    End If
                    If intFileNumber.HasValue AndAlso timeModifiedAsInt70.HasValue Then
                        ' The newest stamp and the highest file number are kept separately, across
                        ' all matching files.
                        If LastModifiedTime Is Nothing OrElse LastModifiedTime.Value < timeModifiedAsInt70 Then
                            LastModifiedTime = timeModifiedAsInt70
                        End If
                        If LastFileNumber Is Nothing OrElse LastFileNumber.Value < intFileNumber.Value Then
                            LastFileNumber = intFileNumber
                        End If
                    End If
                End If
            Next
        End If

        'Define the filepath of the data script file.
        Dim strVersionAndDate As String = ""
        ' Only rows modified after the newest stamp are exported. With no earlier file every row
        ' is exported.
        If LastModifiedTime Is Nothing = False Then
            dvds.Filters.SetColumnFilter(Col, LastModifiedTime.Value, FilterOperator.OperatorGreaterThan)
        End If
        If Col IsNot Nothing Then
            Dim nextfilenumber As Integer = 1
            If LastFileNumber IsNot Nothing AndAlso LastFileNumber.HasValue Then
                nextfilenumber = LastFileNumber.Value + 1
            End If
            ' The suffix is "." & next number & "." & the stamp. For example, after file 3 the new
            ' files get ".4." and the current time in the file-name format.
            strVersionAndDate = "." & nextfilenumber.ToString & "." & TimeWasUpdated.ToString(DateFormatForDataScriptFileNames)
        End If

        'Define Filter OR Modified is true
        UpdateDataScriptsUpdateViewForScriptingData(DSDS, DT, dvds)
        'Generate the Delta Data as a Insert/Update Script
        Dim sqldata As String = Me.GenerateSQLDataScript(DT, dvds, TimeWasUpdated, strFolder, strVersionAndDate, rules)
        ' Both the SQL scripts and the JSON files are generated, from the same table and view.
        ' Only the summary of the selected format is returned.
        Dim jsondata As String = Me.GenerateSQLDataJSON(DT, dvds, TimeWasUpdated, strFolder, strVersionAndDate, rules)
        If CCCSQLUpgradeLibrary.DataFromFileTypeUseJson Then
            Return jsondata
        Else
            Return sqldata
        End If

    End Function
    ''' <summary>
    ''' Adds equals-True filters, joined with And, on the IsFixed and IsCAF columns when the data
    ''' source has them. Then lets the table adapter choose which columns the view scripts.
    ''' </summary>
    Public Overridable Sub UpdateDataScriptsUpdateViewForScriptingData(ds As CCCDataSourceDataSet, t As CCCDataTable, v As CCCDataViewDataSet)
        'Filter the Data on the Columns IsFixed = 1 and IsCAF = 1
        Dim isFixed As CCC_DataSource_ColumnRow = ds.Columns.FindByDataSourceColumnName("IsFixed")
        If isFixed IsNot Nothing Then
            ' A source without these columns gets no extra filter here, so only the modified-date
            ' filter and the adapter's own changes apply.
            v.Filters.AddRow(LogicAndOr.[And], isFixed.DataSourceColumnName, FilterOperator.OperatorEquals, True, False)
        End If
        Dim isCAF As CCC_DataSource_ColumnRow = ds.Columns.FindByDataSourceColumnName("IsCAF")
        If isCAF IsNot Nothing Then
            v.Filters.AddRow(LogicAndOr.[And], isCAF.DataSourceColumnName, FilterOperator.OperatorEquals, True, False)
        End If
        'Pick out the Columns to Write to Script in SQL
        t.TableAdapter.UpdateViewForScriptingData(t, v)
    End Sub

    ''' <summary>
    ''' Serialises the given table's current rows to JSON, as GenerateSQLDataJSON does for each
    ''' batch.
    ''' </summary>
    Public Function GenerateJSONDataScript(t As CCCDataTable) As String
        Return CCCDataSerializationLibraryJSON.GetStringFromValue(t, Nothing)
    End Function
End Class
