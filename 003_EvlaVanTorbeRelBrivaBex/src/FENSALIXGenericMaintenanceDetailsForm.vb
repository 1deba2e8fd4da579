' Builds a details form at run time from a data table's column definitions instead of from
' designer controls. On the first InitialiseFormForDataRowCore call, the definition columns are
' filtered and ordered. One bound FENSALIXField is then stacked per column, after which the form
' is resized to fit the fields and centred in MainForm. m_LastFENSALIXFieldPosition carries the
' bottom of the last placed field from one placement to the next. Caption, screen name and context
' string are derived from the table's data source definition.
Imports EvlaVan.TorbeRel.VallaDor
Public Class FENSALIXGenericMaintenanceDetailsForm
    Inherits CCCbaseDetailsForm

    ''' <summary>
    ''' Bottom-left corner of the last placed field; Nothing until the first field is placed.
    ''' </summary>
    Protected m_LastFENSALIXFieldPosition As Point? = Nothing
    Protected m_blnHasAlreadyCreatedField As Boolean = False
    Protected m_cfcFirstFENSALIXFieldAdded As FENSALIXField = Nothing
    ''' <summary>
    ''' Gap between fields in unscaled units; GetNextFENSALIXFieldLocation scales it.
    ''' </summary>
    Protected m_FieldVerticalSpace As Integer = 3
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Fields are built only once, so a change to this value has an effect only before the first
    ''' row is initialised.
    ''' </summary>
    Private _ShouldIgnorePKColumns As Boolean = True
    Public Property ShouldIgnorePKColumns As Boolean
        Get
            Return Me._ShouldIgnorePKColumns
        End Get
        Set(ByVal value As Boolean)
            Me._ShouldIgnorePKColumns = value
        End Set
    End Property

#Region "Base Overrides"
    Public Overrides Sub InitialiseFormForDataRowCore(Row As Object, MakeFieldsReadOnly As Boolean)
        ' Row must be a FENSALIXDataRow; otherwise TryCast gives Nothing and reading Table throws.
        ' The binding source is repointed on every call, but the field set built on the first call
        ' is kept.
        Me.GenericBindingSource.DataSource = TryCast(Row, FENSALIXDataRow).Table

        If Not m_blnHasAlreadyCreatedField Then
            CreateAndSetDetailsFormFields(CType(Row, FENSALIXDataRow))
            m_blnHasAlreadyCreatedField = True
        End If


        ' The base call comes after the fields exist and are bound, so it initialises a populated
        ' form.
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)

    End Sub
#End Region

#Region "Field Creation"

    ''' <summary>
    ''' Example with Padding.Top 3, a field height of 20 and a gap that scales to 3: the first field
    ''' goes at (Padding.Left, 3) and stores 23. The second goes at (Padding.Left, 26) and stores
    ''' 46.
    ''' </summary>
    Protected Overridable Function GetNextFENSALIXFieldLocation(FENSALIXFieldHeight As Integer) As Point
        Dim pntLocation As New Point
        If m_LastFENSALIXFieldPosition.HasValue Then
            pntLocation = New Point(m_LastFENSALIXFieldPosition.Value.X, _
                m_LastFENSALIXFieldPosition.Value.Y + BrivaBex.BrivaBexStandardAppearanceLibrary.GetScaledValue(m_FieldVerticalSpace))
        Else
            pntLocation = New Point(Padding.Left, Padding.Top)
        End If

        m_LastFENSALIXFieldPosition = New Point(pntLocation.X, pntLocation.Y + FENSALIXFieldHeight)
        Return pntLocation
    End Function


    Protected Overridable Sub SizeFormToFitFields()
        If m_LastFENSALIXFieldPosition.HasValue Then
            ' Height adds the last field's bottom, both paddings, the toolbar and a 50 margin;
            ' e.g. 46 + 3 + 3 + 25 + 3 + 50 = 130 with a 25 high toolbar.
            Me.ClientSize = New Size(Me.Size.Width, _
                m_LastFENSALIXFieldPosition.Value.Y + Padding.Bottom + Padding.Top + DetailsToolbar.Size.Height + m_FieldVerticalSpace + 50)

        End If
    End Sub

    Protected Overridable Sub CentreForm()
        Dim mainWinUIForm As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, BrivaBex.CCCbaseMainForm)
        If mainWinUIForm IsNot Nothing Then
            Dim mainFormClientSize = mainWinUIForm.ClientSize

            ' The division gives a Double, and CInt rounds half to even, so (1000 - 401) / 2 =
            ' 299.5 becomes 300. A form larger than the client area gets a negative position.
            Dim leftPosition = (mainFormClientSize.Width - Me.Size.Width) / 2
            Dim topPosition = (mainFormClientSize.Height - Me.Size.Height) / 2

            Me.Location = New Drawing.Point(CInt(leftPosition), CInt(topPosition))
        End If
    End Sub


    ''' <summary>
    ''' Excluded names are read once, and fields are placed in the order GetDataSourceFields
    ''' returns. Sizing and centring run after the last field, so they use the final stacked height.
    ''' </summary>
    Protected Overridable Sub CreateAndSetDetailsFormFields(DataRow As FENSALIXDataRow)
        Dim fields = GetDataSourceFields(DataRow.Table)
        Dim excludedColumns = GetExcludedColumnNames()
        For Each field In fields
            If ShouldAddField(DataRow, field, excludedColumns) Then
                AddNewFENSALIXField(field.DataSourceColumnName)
            End If
        Next

        SizeFormToFitFields()

        CentreForm()
    End Sub

    ''' <summary>
    ''' This looks to sort the fields into the order:
    ''' 1) Default Field Order (Visible Fields Only)
    ''' 2) Other Visible Fields
    ''' Hidden Primary Key Fields that are not Description Fields are excluded when ShouldIgnorePKColumns is set.
    ''' </summary>
    Protected Overridable Function GetDataSourceFields(Table As FENSALIXDataTable) As List(Of FENSALIX_DataSource_ColumnRow)
        Dim list As New List(Of FENSALIX_DataSource_ColumnRow)

        ' IsNull(DefaultFieldOrder,-1) treats a stored -1 the same as a null, so such columns fall
        ' into the alphabetical second group.
        Dim defaultOrderFields = Table.DataSourceDefinition.Columns.Select("ColumnType=1 AND IsHiddenField=0 AND IsNull(DefaultFieldOrder,-1)<>-1", "[DefaultFieldOrder] ASC, [DataSourceColumnName] ASC")
        Dim otherFields = Table.DataSourceDefinition.Columns.Select("ColumnType=1 AND IsHiddenField=0 AND IsNull(DefaultFieldOrder,-1)=-1", "[DataSourceColumnName] ASC")

        For Each field In defaultOrderFields
            ' The filter above tests IsHiddenField, while this rule tests IsVisible, a separate
            ' flag; a primary key can pass the filter and still be dropped here.
            If (field.IsPrimaryKey AndAlso Not field.IsVisible) AndAlso Not field.IsDescriptionColumn Then
                'If we want to supress PK Columns
                If Not ShouldIgnorePKColumns Then
                    'Add if we don't want to ignore them.
                    list.Add(field)
                End If
                'Otherwise don't Add
            Else
                list.Add(field)
            End If
        Next
        For Each field In otherFields
            If (field.IsPrimaryKey AndAlso Not field.IsVisible) AndAlso Not field.IsDescriptionColumn Then
                'If we want to supress PK Columns
                If Not ShouldIgnorePKColumns Then
                    'Add if we don't want to ignore them.
                    list.Add(field)
                End If
                'Otherwise don't Add
            Else
                list.Add(field)
            End If
        Next

        Return list
    End Function

    ''' <summary>
    ''' A Field is added if it is not an Autonumber and it is not excluded
    ''' </summary>
    Protected Overridable Function ShouldAddField(DataRow As FENSALIXDataRow, Field As FENSALIX_DataSource_ColumnRow, ByVal ExcludedColumns As String()) As Boolean
        Dim isIgnored As Boolean

        ' The comparison ignores case, so "createdby" excludes a column named "CreatedBy".
        For Each colname In ExcludedColumns
            If 0 = String.Compare(colname, Field.DataSourceColumnName, StringComparison.OrdinalIgnoreCase) Then
                isIgnored = True
            End If
        Next

        ' A column whose IsAutonumber is True is never shown, even when it is not in the excluded
        ' list.
        If Field.IsAutonumber <> True AndAlso Not isIgnored Then
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Returns the audit column names by default; override to exclude more columns.
    ''' </summary>
    Protected Overridable Function GetExcludedColumnNames() As String()
        Return FENSALIXDataSetLibrary.AuditColumnNames.ToArray()
    End Function

    Protected Overridable Function AddNewFENSALIXField(BoundColumnName As String) As FENSALIXField
        Dim cfdNew As New FENSALIXField()

        ' The size is scaled first, so the scaled height sets the next location.
        cfdNew.Size = BrivaBex.BrivaBexStandardAppearanceLibrary.GetScaledValue(cfdNew.Size)

        cfdNew.Location = GetNextFENSALIXFieldLocation(cfdNew.Size.Height)

        ' The width is stretched to the client area inside the padding, and the anchor keeps it
        ' stretched when the form is resized.
        cfdNew.Size = New Size(ClientSize.Width - Padding.Left - Padding.Right, cfdNew.Height)
        cfdNew.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top

        ' The True argument turns on formatting for the binding. The field's Value follows the
        ' current row of GenericBindingSource.
        cfdNew.DataBindings.Add(New Binding("Value", GenericBindingSource, BoundColumnName, True))
        Controls.Add(cfdNew)

        If m_cfcFirstFENSALIXFieldAdded Is Nothing Then
            m_cfcFirstFENSALIXFieldAdded = cfdNew
        End If

        Return cfdNew
    End Function
#End Region

#Region "Base Class Property Overrides"

    Public Overrides Function GetScreenCaption() As String
        ' With a caption "Customer", the result is "Customer Details"; with no table, definition
        ' or caption, the base caption is used.
        If Me.DataTable IsNot Nothing AndAlso Me.DataTable.DataSourceDefinitionRow IsNot Nothing AndAlso Len(Me.DataTable.DataSourceDefinitionRow.Caption) > 0 Then
            Return Me.DataTable.DataSourceDefinitionRow.Caption & " Details"
        Else
            Return MyBase.GetScreenCaption
        End If
    End Function

    ''' <summary>
    ''' A Unique name for the Screen (or Data Source).  It can be used for Permission and other purposes.
    ''' </summary>
    Public Overrides ReadOnly Property ScreenName As String
        Get
            If Me.DataTable IsNot Nothing AndAlso Me.DataTable.DataSourceDefinitionRow IsNot Nothing AndAlso Len(Me.DataTable.DataSourceDefinitionRow.DataSourceName) > 0 Then
                ' This name is used for permissions, so a data source named "Customer" is checked
                ' as "CustomerDetailsForm".
                Return Me.DataTable.DataSourceDefinitionRow.DataSourceName & "DetailsForm"
            Else
                Return MyBase.ScreenName
            End If
        End Get
    End Property

    Protected Overrides Function GetUniqueStringForContext() As String
        ' Adding DataSourceID keeps generic forms for different data sources apart; the base keeps the records apart.
        Return MyBase.GetUniqueStringForContext() & "_" & DataSourceID.ToString
    End Function

#End Region

End Class
