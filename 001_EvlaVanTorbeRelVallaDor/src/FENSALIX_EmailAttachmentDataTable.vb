' Holds email attachment rows and the queries that read them. Two NewRow overloads build rows in
' memory: one links a file row to an email, the other copies another attachment row. The shared
' lookups each create a table through FENSALIXObjectFactory, build a data view with all columns
' and one or more column filters, then load it through the table's own TableAdapter.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_EmailAttachmentDataTable
  Inherits baseFENSALIX_EmailAttachmentDataTable

  <System.Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
  End Sub

  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

  ''' <summary>
  ''' The row links the file to the email as a normal attachment, not an embedded one, and keeps the
  ''' file's original name. It is returned without being added to the table.
  ''' </summary>
  Public Overloads Function NewRow(ByVal EmailID As Guid, ByVal File As FENSALIX_FileRow) As FENSALIX_EmailAttachmentRow
    Dim row As FENSALIX_EmailAttachmentRow = NewRow()

    row.FileID = File.FileID

    row.EmailID = EmailID
    row.IsEmbeddedResource = False
    row.OriginalFileName = File.OriginalFileName

    Return row
  End Function

  Public Overloads Function NewRow(ByVal SourceRow As FENSALIX_EmailAttachmentRow) As FENSALIX_EmailAttachmentRow

    Dim CopyRow As FENSALIX_EmailAttachmentRow = NewRow()

    For Each c As DataColumn In SourceRow.Table.Columns
      ' Primary key columns are skipped, so the copy keeps the key values NewRow gave it rather
      ' than the source row's keys.
      If Array.IndexOf(SourceRow.Table.PrimaryKey, c) < 0 Then
        CopyRow(c) = SourceRow(c)
      End If
    Next

    Return CopyRow
  End Function

  ''' <summary>
  ''' When no attachment is found, Return Nothing on a Guid gives Guid.Empty.
  ''' </summary>
  Public Shared Function FindFileIDByEmailAttachmentID(ByVal EmailAttachmentID As Guid) As Guid

    Dim AttachmentRow As FENSALIX_EmailAttachmentRow = FindAttachmentByEmailAttachmentID(EmailAttachmentID)

    If AttachmentRow IsNot Nothing Then
      Return AttachmentRow.FileID.Value
    Else
      Return Nothing
    End If

  End Function

  Public Shared Function FindAttachmentByEmailAttachmentID(ByVal EmailAttachmentID As Guid) As FENSALIX_EmailAttachmentRow

    Dim dt As FENSALIX_EmailAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailAttachmentDataTable)()
    Dim vw As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)

    vw.Columns.AddAllColumns(False, False)
    vw.Filters.SetColumnFilter(dt.EmailAttachmentIDColumn, EmailAttachmentID)

    dt.TableAdapter.Load(dt, vw)

    ' Only a single match counts; zero or several matching rows both give Nothing.
    If dt.Count = 1 Then
      Return dt(0)
    Else
      Return Nothing
    End If

  End Function

  Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
  End Sub

  ''' <summary>
  ''' Returns only the non-embedded attachments of the email, so the table may be empty.
  ''' </summary>
  Public Shared Function GetAttachmentByEmailId(EmailID As Guid) As FENSALIX_EmailAttachmentDataTable
    Dim dt As FENSALIX_EmailAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailAttachmentDataTable)()

    Dim VIW As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)

    VIW.Columns.AddAllColumns(False, False)
    VIW.Filters.SetColumnFilter(dt.EmailIDColumn, EmailID, FilterOperator.OperatorEquals)
    VIW.Filters.SetColumnFilter(dt.IsEmbeddedResourceColumn, False, FilterOperator.OperatorEquals)

    dt.TableAdapter.Load(dt, VIW)

    Return dt

  End Function

End Class
