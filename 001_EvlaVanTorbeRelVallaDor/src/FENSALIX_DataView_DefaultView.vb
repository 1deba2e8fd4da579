''' <summary>
''' Typed row over FENSALIX_DataView_DefaultViewDataTable. Every property reads through
''' FENSALIXDataTypeConverter and writes through SetRowItemData, so nullable types stand for
''' values the row may lack.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_DataView_DefaultViewRow

  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataView_DefaultViewDataTable)

  ''' <summary>
  ''' Rows are not built directly; the table's DataRowBuilder supplies them.
  ''' </summary>
  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

#Region " DataRow Properties "

  ' Gets or sets the row's AppliesTo value. For more information, see FENSALIX_DataView_DefaultViewDataTable.AppliesToColumn.
  Public Property AppliesTo() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.AppliesToColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.AppliesToColumn, value)
    End Set
  End Property

  ' Gets or sets the row's DataSourceID value. For more information, see FENSALIX_DataView_DefaultViewDataTable.DataSourceIDColumn.
  Public Property DataSourceID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataSourceIDColumn))
    End Get
    Set(ByVal value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceIDColumn, value)
    End Set
  End Property

  ' Gets or sets the row's DataSourceName value. For more information, see FENSALIX_DataView_DefaultViewDataTable.DataSourceNameColumn.
  Public Property DataSourceName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataSourceNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataSourceNameColumn, value)
    End Set
  End Property

  ' Gets or sets the row's DataViewID value. For more information, see FENSALIX_DataView_DefaultViewDataTable.DataViewIDColumn.
  Public Property DataViewID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataViewIDColumn))
    End Get
    Set(ByVal value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewIDColumn, value)
    End Set
  End Property

  ' Gets or sets the row's DataViewName value. For more information, see FENSALIX_DataView_DefaultViewDataTable.DataViewNameColumn.
  Public Property DataViewName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataViewNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewNameColumn, value)
    End Set
  End Property

  ' Gets or sets the row's DataViewSystemUserID value. For more information, see FENSALIX_DataView_DefaultViewDataTable.DataViewSystemUserIDColumn.
  Public Property DataViewSystemUserID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DataViewSystemUserIDColumn))
    End Get
    Set(ByVal value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewSystemUserIDColumn, value)
    End Set
  End Property

  ' Gets or sets the row's DataViewUserName value. For more information, see FENSALIX_DataView_DefaultViewDataTable.DataViewUserNameColumn.
  Public Property DataViewUserName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.DataViewUserNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DataViewUserNameColumn, value)
    End Set
  End Property

  ' Gets or sets the row's DefaultViewID value. For more information, see FENSALIX_DataView_DefaultViewDataTable.DefaultViewIDColumn.
  Public Property DefaultViewID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.DefaultViewIDColumn))
    End Get
    Set(ByVal value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.DefaultViewIDColumn, value)
    End Set
  End Property

  ' Gets or sets the row's IsFixed value. For more information, see FENSALIX_DataView_DefaultViewDataTable.IsFixedColumn.
  Public Property IsFixed() As Boolean?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsFixedColumn))
    End Get
    Set(ByVal value As Boolean?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsFixedColumn, value)
    End Set
  End Property

  ' Gets or sets the row's IsSharedDefaultView value. For more information, see FENSALIX_DataView_DefaultViewDataTable.IsSharedDefaultViewColumn.
  Public Property IsSharedDefaultView() As Boolean?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsSharedDefaultViewColumn))
    End Get
    Set(ByVal value As Boolean?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsSharedDefaultViewColumn, value)
    End Set
  End Property

  ' Gets or sets the row's IsSharedView value. For more information, see FENSALIX_DataView_DefaultViewDataTable.IsSharedViewColumn.
  Public Property IsSharedView() As Boolean?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Table.IsSharedViewColumn))
    End Get
    Set(ByVal value As Boolean?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.IsSharedViewColumn, value)
    End Set
  End Property

  ' Gets or sets the row's LastModifiedDate value. For more information, see FENSALIX_DataView_DefaultViewDataTable.LastModifiedDateColumn.
  Public Property LastModifiedDate() As Date?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastModifiedDateColumn))
    End Get
    Set(ByVal value As Date?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
    End Set
  End Property

  ' Gets or sets the row's ReportID value. For more information, see FENSALIX_DataView_DefaultViewDataTable.ReportIDColumn.
  Public Property ReportID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.ReportIDColumn))
    End Get
    Set(ByVal value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, value)
    End Set
  End Property

  ' Gets or sets the row's SystemUserID value. For more information, see FENSALIX_DataView_DefaultViewDataTable.SystemUserIDColumn.
  Public Property SystemUserID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Table.SystemUserIDColumn))
    End Get
    Set(ByVal value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.SystemUserIDColumn, value)
    End Set
  End Property

  ' Gets or sets the row's UserName value. For more information, see FENSALIX_DataView_DefaultViewDataTable.UserNameColumn.
  Public Property UserName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.UserNameColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserNameColumn, value)
    End Set
  End Property

  ' Gets or sets the row's ViewContext value. For more information, see FENSALIX_DataView_DefaultViewDataTable.ViewContextColumn.
  Public Property ViewContext() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.ViewContextColumn))
    End Get
    Set(ByVal value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Table.ViewContextColumn, value)
    End Set
  End Property

#End Region

End Class ' FENSALIX_DataView_DefaultViewRow


Public Class FENSALIX_DataView_DefaultViewDataTableAdapter
  Inherits DataAccess.FENSALIXDataTableAdapter

  ''' <summary>
  ''' Describes whose default the view DataViewID is for DataSourceID. The result is "Shared
  ''' default view", "My default view", "Shared and My default view", or an empty string when rows
  ''' exist but none belong to the shared or the current user.
  ''' </summary>
  Public Shared Function GetDefaultViewTypeDescn(DataViewID As Guid,
                                                 DataSourceID As Guid) As String

    Dim lDefaultViewTypeDescn As String
    Dim lString As String = String.Empty
    Dim lDV_DefaultView As FENSALIX_DataView_DefaultViewDataTable
    Dim lDataView As FENSALIXDataViewDataSet

    ' Initialise
    lDV_DefaultView = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_DefaultViewDataTable)()

    lDataView = FENSALIXDataViewDataSet.CreateDataView(lDV_DefaultView)

    With lDataView
      .Columns.AddAllColumns(False, False)
      ' The view is filtered on DataViewID, and DataSourceID is added in its own bracket block,
      ' so only rows for this view in this data source load.
      .Filters.SetColumnFilter(lDV_DefaultView.DataViewIDColumn, DataViewID)
      .Filters.StartBracketBlock()
      .Filters.AddRow(LogicAndOr.[And],
                      lDV_DefaultView.DataSourceIDColumn,
                      FilterOperator.OperatorEquals,
                      DataSourceID,
                      False)
      .Filters.EndBracketBlock()
    End With

    ' Load the view data
    lDV_DefaultView.TableAdapter.Load(lDV_DefaultView, lDataView)

    ' The system default view has no rows of its own, so it gets fixed text. Any other view
    ' without a row is an error, not an empty result.
    If lDV_DefaultView.Count = 0 Then
      If DataViewID = FENSALIXDataViewDataSet.uidDEFAULTSYSTEM Then
        Return "System default View"
      Else
        Throw New FENSALIXTechnicalException("Failed to find the default view user name.")
      End If
    End If

    For Each lDefaultViewRow As FENSALIX_DataView_DefaultViewRow In lDV_DefaultView.Rows

      If lDefaultViewRow.SystemUserID.HasValue Then

        ' A row owned by the shared system user marks a shared default. Continue For skips the
        ' own-user test, so no row counts twice.
        If lDefaultViewRow.SystemUserID.Value = FENSALIX_SystemUserDataTable.SystemUserID Then
          lString &= "Shared and "
          Continue For
        End If

      End If

      ' Rows owned by any other user add nothing to the text.
      If lDefaultViewRow.SystemUserID.HasValue Then
        If lDefaultViewRow.SystemUserID.Value = FENSALIX_SystemUserDataTable.CurrentSystemUserID Then
          lString &= "My and "
        End If
      End If

    Next

    ' Each match appends a trailing " and ", so only the last one is cut. For example, "Shared
    ' and My and " becomes "Shared and My default view". When the string is empty, nothing is
    ' appended.
    If Len(lString) > 0 Then
      lString = lString.Remove(lString.LastIndexOf(" and ", StringComparison.OrdinalIgnoreCase)) & " default view"
    End If

    lDefaultViewTypeDescn = lString

    Return lDefaultViewTypeDescn
  End Function

End Class ' FENSALIX_DataView_DefaultViewDataTableAdapter
