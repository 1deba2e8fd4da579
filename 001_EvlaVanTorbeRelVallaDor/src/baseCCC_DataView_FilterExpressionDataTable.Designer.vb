<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_DataView_FilterExpressionDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_DataView_FilterExpressionRow, CCC_DataView_FilterExpressionDataTableAdapter)

    Private columnDataViewFilterExpressionID As CCCDataColumn
    Private columnDataViewID As CCCDataColumn
    Private columnDataViewIsSavedView As CCCDataColumn
    Private columnDataViewName As CCCDataColumn
    Private columnEndBrackets As CCCDataColumn
    Private columnExpression1 As CCCDataColumn
    Private columnExpression2 As CCCDataColumn
    Private columnExpression2Type As CCCDataColumn
    Private columnExpressionAndOr As CCCDataColumn
    Private columnExpressionDisplayText As CCCDataColumn
    Private columnExpressionOrder As CCCDataColumn
    Private columnIsPartOfFixedFilter As CCCDataColumn
    Private columnIsUserEditable As CCCDataColumn
    Private columnLastModifiedDate As CCCDataColumn
    Private columnLinkedFilterDataViewID As CCCDataColumn
    Private columnLinkID As CCCDataColumn
    Private columnListID As CCCDataColumn
    Private column_Operator As CCCDataColumn
    Private columnStartBrackets As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As Global.System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_DataView_FilterExpression")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID As Guid
        Get
            Return New Guid("593119e4-ae5e-46c9-a01a-28a1731ccde9")
        End Get
    End Property

    Public ReadOnly Property DataViewFilterExpressionIDColumn() As CCCDataColumn
        Get
            Return columnDataViewFilterExpressionID
        End Get
    End Property

    Public ReadOnly Property DataViewIDColumn() As CCCDataColumn
        Get
            Return columnDataViewID
        End Get
    End Property

    Public ReadOnly Property DataViewIsSavedViewColumn() As CCCDataColumn
        Get
            If columnDataViewIsSavedView Is Nothing OrElse columnDataViewIsSavedView.Table IsNot Me Then
                columnDataViewIsSavedView = FindColumn("DataViewIsSavedView", True)
            End If
            Return columnDataViewIsSavedView
        End Get
    End Property

    Public ReadOnly Property DataViewNameColumn() As CCCDataColumn
        Get
            If columnDataViewName Is Nothing OrElse columnDataViewName.Table IsNot Me Then
                columnDataViewName = FindColumn("DataViewName", True)
            End If
            Return columnDataViewName
        End Get
    End Property

    Public ReadOnly Property EndBracketsColumn() As CCCDataColumn
        Get
            If columnEndBrackets Is Nothing OrElse columnEndBrackets.Table IsNot Me Then
                columnEndBrackets = FindColumn("EndBrackets", True)
            End If
            Return columnEndBrackets
        End Get
    End Property

    Public ReadOnly Property Expression1Column() As CCCDataColumn
        Get
            Return columnExpression1
        End Get
    End Property

    Public ReadOnly Property Expression2Column() As CCCDataColumn
        Get
            Return columnExpression2
        End Get
    End Property

    Public ReadOnly Property Expression2TypeColumn() As CCCDataColumn
        Get
            Return columnExpression2Type
        End Get
    End Property

    Public ReadOnly Property ExpressionAndOrColumn() As CCCDataColumn
        Get
            Return columnExpressionAndOr
        End Get
    End Property

    Public ReadOnly Property ExpressionDisplayTextColumn() As CCCDataColumn
        Get
            If columnExpressionDisplayText Is Nothing OrElse columnExpressionDisplayText.Table IsNot Me Then
                columnExpressionDisplayText = FindColumn("ExpressionDisplayText", True)
            End If
            Return columnExpressionDisplayText
        End Get
    End Property

    Public ReadOnly Property ExpressionOrderColumn() As CCCDataColumn
        Get
            Return columnExpressionOrder
        End Get
    End Property

    Public ReadOnly Property IsPartOfFixedFilterColumn() As CCCDataColumn
        Get
            Return columnIsPartOfFixedFilter
        End Get
    End Property

    Public ReadOnly Property IsUserEditableColumn() As CCCDataColumn
        Get
            Return columnIsUserEditable
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
                columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property LinkedFilterDataViewIDColumn() As CCCDataColumn
        Get
            If columnLinkedFilterDataViewID Is Nothing OrElse columnLinkedFilterDataViewID.Table IsNot Me Then
                columnLinkedFilterDataViewID = FindColumn("LinkedFilterDataViewID", True)
            End If
            Return columnLinkedFilterDataViewID
        End Get
    End Property

    Public ReadOnly Property LinkIDColumn() As CCCDataColumn
        Get
            If columnLinkID Is Nothing OrElse columnLinkID.Table IsNot Me Then
                columnLinkID = FindColumn("LinkID", True)
            End If
            Return columnLinkID
        End Get
    End Property

    Public ReadOnly Property ListIDColumn() As CCCDataColumn
        Get
            If columnListID Is Nothing OrElse columnListID.Table IsNot Me Then
                columnListID = FindColumn("ListID", True)
            End If
            Return columnListID
        End Get
    End Property

    Public ReadOnly Property _OperatorColumn() As CCCDataColumn
        Get
            Return column_Operator
        End Get
    End Property

    Public ReadOnly Property StartBracketsColumn() As CCCDataColumn
        Get
            If columnStartBrackets Is Nothing OrElse columnStartBrackets.Table IsNot Me Then
                columnStartBrackets = FindColumn("StartBrackets", True)
            End If
            Return columnStartBrackets
        End Get
    End Property

    Public Overrides Sub InitVars()
        If columnDataViewFilterExpressionID.Table IsNot Me Then
            columnDataViewFilterExpressionID = CType(Me.Columns("DataViewFilterExpressionID"), CCCDataColumn)
            If columnDataViewFilterExpressionID IsNot Nothing Then
                columnDataViewFilterExpressionID.DataSourceColumnID = New Guid("8c040ef8-084e-421c-9f11-38ca28e0c1c4")
                columnDataViewFilterExpressionID.ColumnType = ColumnType.DBColumn
                columnDataViewFilterExpressionID.DBIsRequired = True
            End If
            columnDataViewID = CType(Me.Columns("DataViewID"), CCCDataColumn)
            If columnDataViewID IsNot Nothing Then
                columnDataViewID.DataSourceColumnID = New Guid("18bc35a4-7745-4ca7-839d-7a686505883e")
                columnDataViewID.ColumnType = ColumnType.DBColumn
                columnDataViewID.DBIsRequired = True
            End If
            columnDataViewIsSavedView = CType(Me.Columns("DataViewIsSavedView"), CCCDataColumn)
            If columnDataViewIsSavedView IsNot Nothing Then
                columnDataViewIsSavedView.DataSourceColumnID = New Guid("e51acc66-d60d-4a78-9a39-d80b2455884d")
                columnDataViewIsSavedView.ColumnType = ColumnType.DBColumn
                columnDataViewIsSavedView.DBIsRequired = False
            End If
            columnDataViewName = CType(Me.Columns("DataViewName"), CCCDataColumn)
            If columnDataViewName IsNot Nothing Then
                columnDataViewName.DataSourceColumnID = New Guid("a874afee-c0a8-4cb3-bf01-105949f749f4")
                columnDataViewName.ColumnType = ColumnType.DBColumn
                columnDataViewName.DBIsRequired = False
            End If
            columnEndBrackets = CType(Me.Columns("EndBrackets"), CCCDataColumn)
            If columnEndBrackets IsNot Nothing Then
                columnEndBrackets.DataSourceColumnID = New Guid("326fe93e-6fde-42e7-b920-5a0cbacd8832")
                columnEndBrackets.ColumnType = ColumnType.DBColumn
                columnEndBrackets.DBIsRequired = False
            End If
            columnExpression1 = CType(Me.Columns("Expression1"), CCCDataColumn)
            If columnExpression1 IsNot Nothing Then
                columnExpression1.DataSourceColumnID = New Guid("d1dcd79f-a48c-456f-ac38-f31920dfa6b1")
                columnExpression1.ColumnType = ColumnType.DBColumn
                columnExpression1.DBIsRequired = False
            End If
            columnExpression2 = CType(Me.Columns("Expression2"), CCCDataColumn)
            If columnExpression2 IsNot Nothing Then
                columnExpression2.DataSourceColumnID = New Guid("c57cc5b1-d0e7-485a-ac01-6ae99cd58a52")
                columnExpression2.ColumnType = ColumnType.DBColumn
                columnExpression2.DBIsRequired = False
            End If
            columnExpression2Type = CType(Me.Columns("Expression2Type"), CCCDataColumn)
            If columnExpression2Type IsNot Nothing Then
                columnExpression2Type.DataSourceColumnID = New Guid("aee1928f-98bf-43f1-b477-5e9a19dfa5fc")
                columnExpression2Type.ColumnType = ColumnType.DBColumn
                columnExpression2Type.DBIsRequired = True
            End If
            columnExpressionAndOr = CType(Me.Columns("ExpressionAndOr"), CCCDataColumn)
            If columnExpressionAndOr IsNot Nothing Then
                columnExpressionAndOr.DataSourceColumnID = New Guid("a926d600-ac27-4c63-b7ab-1a5e9ba467a1")
                columnExpressionAndOr.ColumnType = ColumnType.DBColumn
                columnExpressionAndOr.DBIsRequired = True
            End If
            columnExpressionDisplayText = CType(Me.Columns("ExpressionDisplayText"), CCCDataColumn)
            If columnExpressionDisplayText IsNot Nothing Then
                columnExpressionDisplayText.DataSourceColumnID = New Guid("7b34cf42-76cd-4b2c-9bdf-67ffbdb4ae5c")
                columnExpressionDisplayText.ColumnType = ColumnType.DBColumn
                columnExpressionDisplayText.DBIsRequired = False
            End If
            columnExpressionOrder = CType(Me.Columns("ExpressionOrder"), CCCDataColumn)
            If columnExpressionOrder IsNot Nothing Then
                columnExpressionOrder.DataSourceColumnID = New Guid("e7ca0a7c-e2d1-4d84-ad17-cde784c65e6b")
                columnExpressionOrder.ColumnType = ColumnType.DBColumn
                columnExpressionOrder.DBIsRequired = True
            End If
            columnIsPartOfFixedFilter = CType(Me.Columns("IsPartOfFixedFilter"), CCCDataColumn)
            If columnIsPartOfFixedFilter IsNot Nothing Then
                columnIsPartOfFixedFilter.DataSourceColumnID = New Guid("479313b8-6ecc-4252-959c-494b05d4857c")
                columnIsPartOfFixedFilter.ColumnType = ColumnType.DBColumn
                columnIsPartOfFixedFilter.DBIsRequired = True
            End If
            columnIsUserEditable = CType(Me.Columns("IsUserEditable"), CCCDataColumn)
            If columnIsUserEditable IsNot Nothing Then
                columnIsUserEditable.DataSourceColumnID = New Guid("4316386d-7927-47cb-846a-b30a2d512b43")
                columnIsUserEditable.ColumnType = ColumnType.DBColumn
                columnIsUserEditable.DBIsRequired = True
            End If
            columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), CCCDataColumn)
            If columnLastModifiedDate IsNot Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New Guid("fe6d0ae0-f518-48be-989f-81f60f36a638")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If
            columnLinkedFilterDataViewID = CType(Me.Columns("LinkedFilterDataViewID"), CCCDataColumn)
            If columnLinkedFilterDataViewID IsNot Nothing Then
                columnLinkedFilterDataViewID.DataSourceColumnID = New Guid("4b7888af-ac5c-4ca7-b63b-61fe6203d4a0")
                columnLinkedFilterDataViewID.ColumnType = ColumnType.DBColumn
                columnLinkedFilterDataViewID.DBIsRequired = False
            End If
            columnLinkID = CType(Me.Columns("LinkID"), CCCDataColumn)
            If columnLinkID IsNot Nothing Then
                columnLinkID.DataSourceColumnID = New Guid("94c3791b-7bb0-457b-9e61-406e2be0ee95")
                columnLinkID.ColumnType = ColumnType.DBColumn
                columnLinkID.DBIsRequired = False
            End If
            columnListID = CType(Me.Columns("ListID"), CCCDataColumn)
            If columnListID IsNot Nothing Then
                columnListID.DataSourceColumnID = New Guid("c2d0b195-d4fe-4a22-b8a5-d97be3c5be77")
                columnListID.ColumnType = ColumnType.DBColumn
                columnListID.DBIsRequired = False
            End If
            column_Operator = CType(Me.Columns("Operator"), CCCDataColumn)
            If column_Operator IsNot Nothing Then
                column_Operator.DataSourceColumnID = New Guid("a511d5e1-793f-4583-8e24-70a00b26b8b2")
                column_Operator.ColumnType = ColumnType.DBColumn
                column_Operator.DBIsRequired = True
            End If
            columnStartBrackets = CType(Me.Columns("StartBrackets"), CCCDataColumn)
            If columnStartBrackets IsNot Nothing Then
                columnStartBrackets.DataSourceColumnID = New Guid("7969979a-4535-4e45-ad66-ce532d2d8cef")
                columnStartBrackets.ColumnType = ColumnType.DBColumn
                columnStartBrackets.DBIsRequired = False
            End If
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True

        columnDataViewFilterExpressionID = New CCCDataColumn("DataViewFilterExpressionID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Guid("8c040ef8-084e-421c-9f11-38ca28e0c1c4"))
        MyBase.Columns.Add(columnDataViewFilterExpressionID)
        columnDataViewFilterExpressionID.ColumnType = ColumnType.DBColumn
        columnDataViewFilterExpressionID.DBIsRequired = True
        columnDataViewFilterExpressionID.AllowDBNull = False

        columnDataViewID = New CCCDataColumn("DataViewID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Guid("18bc35a4-7745-4ca7-839d-7a686505883e"))
        MyBase.Columns.Add(columnDataViewID)
        columnDataViewID.ColumnType = ColumnType.DBColumn
        columnDataViewID.DBIsRequired = True

        columnDataViewIsSavedView = New CCCDataColumn("DataViewIsSavedView", GetType(Global.System.Boolean), Nothing, Global.System.Data.MappingType.Element, New Guid("e51acc66-d60d-4a78-9a39-d80b2455884d"))
        MyBase.Columns.Add(columnDataViewIsSavedView)
        columnDataViewIsSavedView.ColumnType = ColumnType.DBColumn
        columnDataViewIsSavedView.DBIsRequired = False

        columnDataViewName = New CCCDataColumn("DataViewName", GetType(Global.System.String), Nothing, Global.System.Data.MappingType.Element, New Guid("a874afee-c0a8-4cb3-bf01-105949f749f4"))
        MyBase.Columns.Add(columnDataViewName)
        columnDataViewName.ColumnType = ColumnType.DBColumn
        columnDataViewName.DBIsRequired = False
        columnDataViewName.MaxLength = 150

        columnEndBrackets = New CCCDataColumn("EndBrackets", GetType(Global.System.String), Nothing, Global.System.Data.MappingType.Element, New Guid("326fe93e-6fde-42e7-b920-5a0cbacd8832"))
        MyBase.Columns.Add(columnEndBrackets)
        columnEndBrackets.ColumnType = ColumnType.DBColumn
        columnEndBrackets.DBIsRequired = False
        columnEndBrackets.MaxLength = 10

        columnExpression1 = New CCCDataColumn("Expression1", GetType(Global.System.String), Nothing, Global.System.Data.MappingType.Element, New Guid("d1dcd79f-a48c-456f-ac38-f31920dfa6b1"))
        MyBase.Columns.Add(columnExpression1)
        columnExpression1.ColumnType = ColumnType.DBColumn
        columnExpression1.DBIsRequired = False
        columnExpression1.MaxLength = 128

        columnExpression2 = New CCCDataColumn("Expression2", GetType(Global.System.String), Nothing, Global.System.Data.MappingType.Element, New Guid("c57cc5b1-d0e7-485a-ac01-6ae99cd58a52"))
        MyBase.Columns.Add(columnExpression2)
        columnExpression2.ColumnType = ColumnType.DBColumn
        columnExpression2.DBIsRequired = False

        columnExpression2Type = New CCCDataColumn("Expression2Type", GetType(Global.System.Byte), Nothing, Global.System.Data.MappingType.Element, New Guid("aee1928f-98bf-43f1-b477-5e9a19dfa5fc"))
        MyBase.Columns.Add(columnExpression2Type)
        columnExpression2Type.ColumnType = ColumnType.DBColumn
        columnExpression2Type.DBIsRequired = True

        columnExpressionAndOr = New CCCDataColumn("ExpressionAndOr", GetType(Global.System.String), Nothing, Global.System.Data.MappingType.Element, New Guid("a926d600-ac27-4c63-b7ab-1a5e9ba467a1"))
        MyBase.Columns.Add(columnExpressionAndOr)
        columnExpressionAndOr.ColumnType = ColumnType.DBColumn
        columnExpressionAndOr.DBIsRequired = True
        columnExpressionAndOr.MaxLength = 3

        columnExpressionDisplayText = New CCCDataColumn("ExpressionDisplayText", GetType(Global.System.String), Nothing, Global.System.Data.MappingType.Element, New Guid("7b34cf42-76cd-4b2c-9bdf-67ffbdb4ae5c"))
        MyBase.Columns.Add(columnExpressionDisplayText)
        columnExpressionDisplayText.ColumnType = ColumnType.DBColumn
        columnExpressionDisplayText.DBIsRequired = False
        columnExpressionDisplayText.MaxLength = 2000

        columnExpressionOrder = New CCCDataColumn("ExpressionOrder", GetType(Global.System.Int16), Nothing, Global.System.Data.MappingType.Element, New Guid("e7ca0a7c-e2d1-4d84-ad17-cde784c65e6b"))
        MyBase.Columns.Add(columnExpressionOrder)
        columnExpressionOrder.ColumnType = ColumnType.DBColumn
        columnExpressionOrder.DBIsRequired = True

        columnIsPartOfFixedFilter = New CCCDataColumn("IsPartOfFixedFilter", GetType(Global.System.Boolean), Nothing, Global.System.Data.MappingType.Element, New Guid("479313b8-6ecc-4252-959c-494b05d4857c"))
        MyBase.Columns.Add(columnIsPartOfFixedFilter)
        columnIsPartOfFixedFilter.ColumnType = ColumnType.DBColumn
        columnIsPartOfFixedFilter.DBIsRequired = True

        columnIsUserEditable = New CCCDataColumn("IsUserEditable", GetType(Global.System.Boolean), Nothing, Global.System.Data.MappingType.Element, New Guid("4316386d-7927-47cb-846a-b30a2d512b43"))
        MyBase.Columns.Add(columnIsUserEditable)
        columnIsUserEditable.ColumnType = ColumnType.DBColumn
        columnIsUserEditable.DBIsRequired = True

        columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(Global.System.DateTime), Nothing, Global.System.Data.MappingType.Element, New Guid("fe6d0ae0-f518-48be-989f-81f60f36a638"))
        MyBase.Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False

        columnLinkedFilterDataViewID = New CCCDataColumn("LinkedFilterDataViewID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Guid("4b7888af-ac5c-4ca7-b63b-61fe6203d4a0"))
        MyBase.Columns.Add(columnLinkedFilterDataViewID)
        columnLinkedFilterDataViewID.ColumnType = ColumnType.DBColumn
        columnLinkedFilterDataViewID.DBIsRequired = False

        columnLinkID = New CCCDataColumn("LinkID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Guid("94c3791b-7bb0-457b-9e61-406e2be0ee95"))
        MyBase.Columns.Add(columnLinkID)
        columnLinkID.ColumnType = ColumnType.DBColumn
        columnLinkID.DBIsRequired = False

        columnListID = New CCCDataColumn("ListID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Guid("c2d0b195-d4fe-4a22-b8a5-d97be3c5be77"))
        MyBase.Columns.Add(columnListID)
        columnListID.ColumnType = ColumnType.DBColumn
        columnListID.DBIsRequired = False

        column_Operator = New CCCDataColumn("Operator", GetType(Global.System.String), Nothing, Global.System.Data.MappingType.Element, New Guid("a511d5e1-793f-4583-8e24-70a00b26b8b2"))
        MyBase.Columns.Add(column_Operator)
        column_Operator.ColumnType = ColumnType.DBColumn
        column_Operator.DBIsRequired = True
        column_Operator.MaxLength = 30

        columnStartBrackets = New CCCDataColumn("StartBrackets", GetType(Global.System.String), Nothing, Global.System.Data.MappingType.Element, New Guid("7969979a-4535-4e45-ad66-ce532d2d8cef"))
        MyBase.Columns.Add(columnStartBrackets)
        columnStartBrackets.ColumnType = ColumnType.DBColumn
        columnStartBrackets.DBIsRequired = False
        columnStartBrackets.MaxLength = 10

        Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PK_CCC_DataView_FilterExpression", New Global.System.Data.DataColumn() {columnDataViewFilterExpressionID}, True))

        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
        Return New CCC_DataView_FilterExpressionRow(builder)
    End Function

    Public Function FindByDataViewFilterExpressionID(ByVal DataViewFilterExpressionID As Guid) As CCC_DataView_FilterExpressionRow
        Return CType(Rows.Find(New Object() {DataViewFilterExpressionID}), CCC_DataView_FilterExpressionRow)
    End Function

    Public Shared ReadOnly Property LinkCCC_ActionWithFilterToCCC_DataView_FilterExpression As Guid
        Get
            Return New Guid("962493d9-b800-452a-9f3b-03c577e453d1")
        End Get
    End Property

    Public Shared ReadOnly Property LinkCCC_DataView_FilterExpressionToCCC_DataView As Guid
        Get
            Return New Guid("cb48daec-ff26-44fe-bf35-31514ddecc20")
        End Get
    End Property

End Class
