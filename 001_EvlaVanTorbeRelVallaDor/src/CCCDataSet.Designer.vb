#Region "Option Statements"
Option Strict Off
Option Explicit Off
#End Region

Imports System
Imports System.Data
Imports CoreToCCC

<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_Report_MessageAttachmentDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_Report_MessageAttachmentRow, DataAccess.FENSALIXDataTableAdapter)

    Private columnFileID As CCCDataColumn

    Private columnIsEmbeddedResource As CCCDataColumn

    Private columnLastModifiedDate As CCCDataColumn

    Private columnReportID As CCCDataColumn

    Private columnReportMessageAttachmentID As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("CCC_Report_MessageAttachment")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("b839baf4-c075-44b7-b984-f39f27dc697d")
        End Get
    End Property

    Public ReadOnly Property FileIDColumn() As CCCDataColumn
        Get
            Return Me.columnFileID
        End Get
    End Property

    Public ReadOnly Property IsEmbeddedResourceColumn() As CCCDataColumn
        Get
            Return Me.columnIsEmbeddedResource
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If ((Me.columnLastModifiedDate Is Nothing) OrElse (Not (Me.columnLastModifiedDate.Table Is Me))) Then
                Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property ReportIDColumn() As CCCDataColumn
        Get
            Return Me.columnReportID
        End Get
    End Property

    Public ReadOnly Property ReportMessageAttachmentIDColumn() As CCCDataColumn
        Get
            Return Me.columnReportMessageAttachmentID
        End Get
    End Property

    Public Overrides Sub InitVars()
        If (Not (Me.columnFileID.Table Is Me)) Then
            Me.columnFileID = CType(MyBase.Columns("FileID"), CCCDataColumn)
            If (Not (Me.columnFileID) Is Nothing) Then
                Me.columnFileID.DataSourceColumnID = New Guid("59c1f9ec-337d-4f9b-912f-de0bbe1e6f15")
                Me.columnFileID.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnFileID.DBIsRequired = True
            End If
            Me.columnIsEmbeddedResource = CType(MyBase.Columns("IsEmbeddedResource"), CCCDataColumn)
            If (Not (Me.columnIsEmbeddedResource) Is Nothing) Then
                Me.columnIsEmbeddedResource.DataSourceColumnID = New Guid("8720ff09-9185-4c57-aaf8-27630e542b82")
                Me.columnIsEmbeddedResource.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnIsEmbeddedResource.DBIsRequired = True
            End If
            Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), CCCDataColumn)
            If (Not (Me.columnLastModifiedDate) Is Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("c64473b5-7bcb-4da0-a2a3-532aa5663587")
                Me.columnLastModifiedDate.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            Me.columnReportID = CType(MyBase.Columns("ReportID"), CCCDataColumn)
            If (Not (Me.columnReportID) Is Nothing) Then
                Me.columnReportID.DataSourceColumnID = New Guid("eac6d232-3c2b-45a1-aa7c-7ddcaad9319b")
                Me.columnReportID.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnReportID.DBIsRequired = True
            End If
            Me.columnReportMessageAttachmentID = CType(MyBase.Columns("ReportMessageAttachmentID"), CCCDataColumn)
            If (Not (Me.columnReportMessageAttachmentID) Is Nothing) Then
                Me.columnReportMessageAttachmentID.DataSourceColumnID = New Guid("164a9bbd-239e-413e-99e5-2e79ca03ca43")
                Me.columnReportMessageAttachmentID.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnReportMessageAttachmentID.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = true
        Me.columnFileID = New CCCDataColumn("FileID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("59c1f9ec-337d-4f9b-912f-de0bbe1e6f15"))
        MyBase.Columns.Add(Me.columnFileID)
        Me.columnFileID.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnFileID.DBIsRequired = True
        Me.columnIsEmbeddedResource = New CCCDataColumn("IsEmbeddedResource", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("8720ff09-9185-4c57-aaf8-27630e542b82"))
        MyBase.Columns.Add(Me.columnIsEmbeddedResource)
        Me.columnIsEmbeddedResource.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnIsEmbeddedResource.DBIsRequired = True
        Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("c64473b5-7bcb-4da0-a2a3-532aa5663587"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnLastModifiedDate.DBIsRequired = False
        Me.columnReportID = New CCCDataColumn("ReportID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("eac6d232-3c2b-45a1-aa7c-7ddcaad9319b"))
        MyBase.Columns.Add(Me.columnReportID)
        Me.columnReportID.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnReportID.DBIsRequired = True
        Me.columnReportMessageAttachmentID = New CCCDataColumn("ReportMessageAttachmentID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New Guid("164a9bbd-239e-413e-99e5-2e79ca03ca43"))
        MyBase.Columns.Add(Me.columnReportMessageAttachmentID)
        Me.columnReportMessageAttachmentID.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnReportMessageAttachmentID.DBIsRequired = True
        Me.columnReportMessageAttachmentID.AllowDBNull = false
        Me.Constraints.Add(New UniqueConstraint("PK_CCC_Report_MessageAttachment", New DataColumn() {Me.columnReportMessageAttachmentID}, True))
        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New CCC_Report_MessageAttachmentRow(builder)
    End Function

    Public Function FindByReportMessageAttachmentID(ByVal ReportMessageAttachmentID As Guid) As CCC_Report_MessageAttachmentRow
        Return CType(Me.Rows.Find(New Object() {ReportMessageAttachmentID}), CCC_Report_MessageAttachmentRow)
    End Function

    Public Shared ReadOnly Property LinkCCC_Report_MessageAttachmentToCCC_Report() As Guid
        Get
            Return New Guid("6923d601-9347-496c-95b0-17bf10e9379a")
        End Get
    End Property

    Public Shared ReadOnly Property LinkCCC_Report_MessageAttachmentToCCC_File() As Guid
        Get
            Return New Guid("fca04a07-f302-4af1-83c7-f1007b6be554")
        End Get
    End Property

End Class

<System.Diagnostics.DebuggerStepThrough()> _
Public Class CCC_Report_MessageAttachmentRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_Report_MessageAttachmentDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property FileID() As Nullable(Of Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.FileIDColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.FileIDColumn, value)
        End Set
    End Property

    Public Property IsEmbeddedResource() As Nullable(Of Boolean)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Boolean))(GetItemData(Table.IsEmbeddedResourceColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.IsEmbeddedResourceColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate() As Nullable(Of Date)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Date))(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property ReportID() As Nullable(Of Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ReportIDColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.ReportIDColumn, value)
        End Set
    End Property

    Public Property ReportMessageAttachmentID() As Nullable(Of Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Nullable(Of Guid))(GetItemData(Table.ReportMessageAttachmentIDColumn))
        End Get
        Set
            CCCDataSetLibrary.SetRowItemData(Me, Table.ReportMessageAttachmentIDColumn, value)
        End Set
    End Property

End Class

<System.Diagnostics.DebuggerStepThrough()> _
Public Class baseCCC_Report_TemplateDataTable
    Inherits FENSALIXTypedDataTableBase(Of CCC_Report_TemplateRow, CCC_Report_TemplateDataTableAdapter)

    Private columnDefaultFontName As CCCDataColumn

    Private columnDefaultFontSize As CCCDataColumn

    Private columnIsCAF As CCCDataColumn

    Private columnIsFixed As CCCDataColumn

    Private columnLastModifiedDate As CCCDataColumn

    Private columnReportTemplateID As CCCDataColumn

    Private columnTemplateName As CCCDataColumn

    Private columnTemplateRDL As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("CCC_Report_Template")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As Guid
        Get
            Return New Guid("0f166418-0508-4f6a-856f-f8fd63a75995")
        End Get
    End Property

    Public ReadOnly Property DefaultFontNameColumn() As CCCDataColumn
        Get
            If ((Me.columnDefaultFontName Is Nothing) OrElse (Not (Me.columnDefaultFontName.Table Is Me))) Then
                Me.columnDefaultFontName = MyBase.FindColumn("DefaultFontName", True)
            End If
            Return Me.columnDefaultFontName
        End Get
    End Property

    Public ReadOnly Property DefaultFontSizeColumn() As CCCDataColumn
        Get
            If ((Me.columnDefaultFontSize Is Nothing) OrElse (Not (Me.columnDefaultFontSize.Table Is Me))) Then
                Me.columnDefaultFontSize = MyBase.FindColumn("DefaultFontSize", True)
            End If
            Return Me.columnDefaultFontSize
        End Get
    End Property

    Public ReadOnly Property IsCAFColumn() As CCCDataColumn
        Get
            Return Me.columnIsCAF
        End Get
    End Property

    Public ReadOnly Property IsFixedColumn() As CCCDataColumn
        Get
            Return Me.columnIsFixed
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As CCCDataColumn
        Get
            If ((Me.columnLastModifiedDate Is Nothing) OrElse (Not (Me.columnLastModifiedDate.Table Is Me))) Then
                Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property ReportTemplateIDColumn() As CCCDataColumn
        Get
            Return Me.columnReportTemplateID
        End Get
    End Property

    Public ReadOnly Property TemplateNameColumn() As CCCDataColumn
        Get
            Return Me.columnTemplateName
        End Get
    End Property

    Public ReadOnly Property TemplateRDLColumn() As CCCDataColumn
        Get
            Return Me.columnTemplateRDL
        End Get
    End Property

    Public Overrides Sub InitVars()
        If (Not (Me.columnDefaultFontName.Table Is Me)) Then
            Me.columnDefaultFontName = CType(MyBase.Columns("DefaultFontName"), CCCDataColumn)
            If (Not (Me.columnDefaultFontName) Is Nothing) Then
                Me.columnDefaultFontName.DataSourceColumnID = New Guid("337b04a2-2ae9-4062-87b3-0df15e0709bb")
                Me.columnDefaultFontName.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnDefaultFontName.DBIsRequired = False
            End If
            Me.columnDefaultFontSize = CType(MyBase.Columns("DefaultFontSize"), CCCDataColumn)
            If (Not (Me.columnDefaultFontSize) Is Nothing) Then
                Me.columnDefaultFontSize.DataSourceColumnID = New Guid("c839b452-06cf-4525-8b3c-75a671a102f0")
                Me.columnDefaultFontSize.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnDefaultFontSize.DBIsRequired = False
            End If
            Me.columnIsCAF = CType(MyBase.Columns("IsCAF"), CCCDataColumn)
            If (Not (Me.columnIsCAF) Is Nothing) Then
                Me.columnIsCAF.DataSourceColumnID = New Guid("15ac91a9-8072-4169-8646-bea6819654d4")
                Me.columnIsCAF.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnIsCAF.DBIsRequired = True
            End If
            Me.columnIsFixed = CType(MyBase.Columns("IsFixed"), CCCDataColumn)
            If (Not (Me.columnIsFixed) Is Nothing) Then
                Me.columnIsFixed.DataSourceColumnID = New Guid("dab6be1f-ccb0-44d3-bbcf-14e9da8810b5")
                Me.columnIsFixed.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnIsFixed.DBIsRequired = True
            End If
            Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), CCCDataColumn)
            If (Not (Me.columnLastModifiedDate) Is Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New Guid("8dd68395-da23-41da-8e78-aa9185f98a67")
                Me.columnLastModifiedDate.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            Me.columnReportTemplateID = CType(MyBase.Columns("ReportTemplateID"), CCCDataColumn)
            If (Not (Me.columnReportTemplateID) Is Nothing) Then
                Me.columnReportTemplateID.DataSourceColumnID = New Guid("4ac7f22b-9045-474b-8aee-dd4bcdfd8ca0")
                Me.columnReportTemplateID.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnReportTemplateID.DBIsRequired = True
            End If
            Me.columnTemplateName = CType(MyBase.Columns("TemplateName"), CCCDataColumn)
            If (Not (Me.columnTemplateName) Is Nothing) Then
                Me.columnTemplateName.DataSourceColumnID = New Guid("bc9f3e52-ccca-4d95-90b6-4cb4fbfdec56")
                Me.columnTemplateName.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnTemplateName.DBIsRequired = True
            End If
            Me.columnTemplateRDL = CType(MyBase.Columns("TemplateRDL"), CCCDataColumn)
            If (Not (Me.columnTemplateRDL) Is Nothing) Then
                Me.columnTemplateRDL.DataSourceColumnID = New Guid("46a5d943-f7ee-4d06-989d-8fd92bec94d6")
                Me.columnTemplateRDL.ColumnType = CType(1, Nullable(Of ColumnType))
                Me.columnTemplateRDL.DBIsRequired = True
            End If
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = true
        Me.columnDefaultFontName = New CCCDataColumn("DefaultFontName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("337b04a2-2ae9-4062-87b3-0df15e0709bb"))
        MyBase.Columns.Add(Me.columnDefaultFontName)
        Me.columnDefaultFontName.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnDefaultFontName.DBIsRequired = False
        Me.columnDefaultFontName.MaxLength = 32
        Me.columnDefaultFontSize = New CCCDataColumn("DefaultFontSize", GetType(System.Int16), Nothing, System.Data.MappingType.Element, New Guid("c839b452-06cf-4525-8b3c-75a671a102f0"))
        MyBase.Columns.Add(Me.columnDefaultFontSize)
        Me.columnDefaultFontSize.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnDefaultFontSize.DBIsRequired = False
        Me.columnIsCAF = New CCCDataColumn("IsCAF", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("15ac91a9-8072-4169-8646-bea6819654d4"))
        MyBase.Columns.Add(Me.columnIsCAF)
        Me.columnIsCAF.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnIsCAF.DBIsRequired = True
        Me.columnIsFixed = New CCCDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New Guid("dab6be1f-ccb0-44d3-bbcf-14e9da8810b5"))
        MyBase.Columns.Add(Me.columnIsFixed)
        Me.columnIsFixed.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnIsFixed.DBIsRequired = True
        Me.columnLastModifiedDate = New CCCDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New Guid("8dd68395-da23-41da-8e78-aa9185f98a67"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnLastModifiedDate.DBIsRequired = False
        Me.columnReportTemplateID = New CCCDataColumn("ReportTemplateID", GetType(System.Int32), Nothing, System.Data.MappingType.Element, New Guid("4ac7f22b-9045-474b-8aee-dd4bcdfd8ca0"))
        MyBase.Columns.Add(Me.columnReportTemplateID)
        Me.columnReportTemplateID.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnReportTemplateID.DBIsRequired = True
        Me.columnReportTemplateID.AutoIncrement = true
        Me.columnReportTemplateID.AutoIncrementSeed = -1
        Me.columnReportTemplateID.AutoIncrementStep = -1
        Me.columnReportTemplateID.AllowDBNull = false
        Me.columnTemplateName = New CCCDataColumn("TemplateName", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("bc9f3e52-ccca-4d95-90b6-4cb4fbfdec56"))
        MyBase.Columns.Add(Me.columnTemplateName)
        Me.columnTemplateName.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnTemplateName.DBIsRequired = True
        Me.columnTemplateName.MaxLength = 50
        Me.columnTemplateRDL = New CCCDataColumn("TemplateRDL", GetType(System.String), Nothing, System.Data.MappingType.Element, New Guid("46a5d943-f7ee-4d06-989d-8fd92bec94d6"))
        MyBase.Columns.Add(Me.columnTemplateRDL)
        Me.columnTemplateRDL.ColumnType = CType(1, Nullable(Of ColumnType))
        Me.columnTemplateRDL.DBIsRequired = True
        Me.Constraints.Add(New UniqueConstraint("PK_CCC_Report_Template", New DataColumn() {Me.columnReportTemplateID}, True))
        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New CCC_Report_TemplateRow(builder)
    End Function

    Public Function FindByReportTemplateID(ByVal ReportTemplateID As Integer) As CCC_Report_TemplateRow
        Return CType(Me.Rows.Find(New Object() {ReportTemplateID}), CCC_Report_TemplateRow)
    End Function

End Class
