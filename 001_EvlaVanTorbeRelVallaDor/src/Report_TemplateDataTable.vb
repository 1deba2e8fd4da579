' Gives typed access to one report template row and deletes the stored data of one template by its
' ID. Each row property reads its column through the table's column accessor, converts the raw
' item to the declared type, and writes back through the shared data-set library. The adapter
' builds a fresh template table, filters a data view on the template ID and hands both the table
' and the view to the table adapter's Delete.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Row class of the report template table; the step-through attribute makes the debugger skip over
''' these accessors.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class CCC_Report_TemplateRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_Report_TemplateDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property DefaultFontName() As Global.System.String
        Get
            ' Every getter here follows the same path: GetItemData fetches the raw item for the
            ' table's column and CCCDataTypeConverter turns it into the property type; the size,
            ' flag, date and ID properties use Nullable types so an absent value can be
            ' represented.
            Return CCCDataTypeConverter.Convert(Of Global.System.String)(Me.GetItemData(Me.Table.DefaultFontNameColumn))
        End Get
        Set
            ' Setters go through CCCDataSetLibrary rather than assigning the item directly, so
            ' whatever that library applies to writes holds for every property here.
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DefaultFontNameColumn, value)
        End Set
    End Property

    Public Property DefaultFontSize() As Global.System.Nullable(Of Global.System.Int16)
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.Nullable(Of Global.System.Int16))(Me.GetItemData(Me.Table.DefaultFontSizeColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.DefaultFontSizeColumn, value)
        End Set
    End Property

    Public Property IsCAF() As Global.System.Nullable(Of Global.System.Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.Nullable(Of Global.System.Boolean))(Me.GetItemData(Me.Table.IsCAFColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsCAFColumn, value)
        End Set
    End Property

    Public Property IsFixed() As Global.System.Nullable(Of Global.System.Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.Nullable(Of Global.System.Boolean))(Me.GetItemData(Me.Table.IsFixedColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As Global.System.Nullable(Of Global.System.DateTime)
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.Nullable(Of Global.System.DateTime))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property ReportTemplateID() As Global.System.Nullable(Of Global.System.Int32)
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.Nullable(Of Global.System.Int32))(Me.GetItemData(Me.Table.ReportTemplateIDColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.ReportTemplateIDColumn, value)
        End Set
    End Property

    Public Property TemplateName() As Global.System.String
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.String)(Me.GetItemData(Me.Table.TemplateNameColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TemplateNameColumn, value)
        End Set
    End Property

    Public Property TemplateRDL() As Global.System.String
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.String)(Me.GetItemData(Me.Table.TemplateRDLColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.TemplateRDLColumn, value)
        End Set
    End Property

End Class

Public Class CCC_Report_TemplateDataTableAdapter
    Inherits CCCDataTableAdapter

    ''' <summary>
    ''' Deletes stored rows whose ReportTemplateID equals the argument; no rows are loaded first,
    ''' and the filtered view is what scopes the delete.
    ''' </summary>
    Public Sub DeleteReportTemplateData(ByVal ReportTemplateID As Integer)
        ' Delete the Report Template Data
        Dim RTD As CCC_Report_TemplateDataTable = CCCObjectFactory.CreateObject(Of CCC_Report_TemplateDataTable)(Me)

        ' Create the DataView which we'll use to filter the rows we want to delete
        Dim RTD_DV As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(RTD)
        ' Equality filter on the ID column; for an argument of 42 only rows with ReportTemplateID
        ' = 42 fall under the delete.
        RTD_DV.Filters.SetColumnFilter(RTD.ReportTemplateIDColumn, ReportTemplateID, FilterOperator.OperatorEquals)

        RTD.TableAdapter.Delete(RTD, RTD_DV)
    End Sub

End Class
