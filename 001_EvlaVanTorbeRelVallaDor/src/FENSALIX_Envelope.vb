' Provides the data-access layer for envelopes and their recipients: a status reset, a pending
' delete, a cascading delete and a recipient lookup. SetEnvelopeStatusPending runs one
' parameterised UPDATE inside a transaction scope. DeletePendingEnvelope builds a PendingID filter
' and passes it to the overridden Delete. That override chains linked filters from envelope to
' attachments to files, and removes each child table before the envelopes themselves.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_EnvelopeDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter

    ''' <summary>
    ''' Note. The parameter is @PendingID instead of using Filtered DataView. If we filtered the DataView to Update, the code
    ''' appends the filter criteria to the statement, effectively screwing us. By passing it as a parameter, this is easier to repeat
    ''' writing with little code in the various tables.
    ''' </summary>
    Public Sub SetEnvelopeStatusPending(PendingID As Guid, DueDate As Date)

        ' Resets both status ID columns and sets PendingID to Null on every row holding the given
        ' ID, so a second call with the same Guid matches no rows.
        Dim cmd As FENSALIXDataCommandParameters = New FENSALIXDataCommandParameters("UPDATE _FENSALIX_Envelope SET EnvelopeSendingStatusID = 0, EnvelopeSigningStatusID = '00000000-0000-0000-0000-000000000000',  PendingID=Null WHERE PendingID = @PendingID", CommandType.Text, "_FENSALIX_Envelope", UserProps)
        cmd.AddParameter("@PendingID", PendingID)

        ' The envelope table is created only to reach DataSourceDefinitionRow, which selects the
        ' connection the transaction scope opens on.
        Dim ENV As FENSALIX_EnvelopeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)(Me)
        Using Transaction As FENSALIXTransactionScope = New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(ENV.DataSourceDefinitionRow, True))
            DataCommandLibrary.CommandExecute(cmd)
            ' Complete is reached only when CommandExecute returns without throwing.
            Transaction.Complete()
        End Using
    End Sub

    Public Sub DeletePendingEnvelope(PendingID As Guid)

        Dim ENV As FENSALIX_EnvelopeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)(Me)
        Dim ENVFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ENV)
        ' Only the key and PendingID columns are selected, which is all the filter needs.
        ENVFilter.Columns.EnsureColumnsAreSelected(True, False, ENV.EnvelopeIDColumn, ENV.PendingIDColumn)
        ENVFilter.Filters.AddRow(LogicAndOr.[And], ENV.PendingIDColumn, FilterOperator.OperatorNone, PendingID, False)
        ' Calls the overridden Delete, so attachments, files and recipients tied to these
        ' envelopes are removed first.
        Me.Delete(ENV, ENVFilter, False)

    End Sub

    ''' <summary>
    ''' Deleting Envelope should delete the envelope's attachments as well.
    ''' Not sure if this code will be used because the tables exist in a different database and 2O would not be able to handle it.
    ''' </summary>
    Public Overloads Overrides Sub Delete(data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet, IncludeChildData As Boolean)

        ' The attachment view selects FileID and is linked to the caller's envelope filter, so it
        ' covers only those envelopes' attachments.
        Dim FAT As FENSALIX_Envelope_AttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Envelope_AttachmentDataTable)(Me)
        Dim FATFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(FAT)
        FATFilter.Columns.EnsureColumnsAreSelected(True, False, FAT.FileIDColumn)
        FATFilter.Filters.AddLinkedFilter(filter)

        Dim FIL As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)
        Dim FILFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(FIL)
        FILFilter.Filters.AddLinkedFilter(FATFilter)
        FIL.TableAdapter.Load(FIL, FILFilter)

        FAT.TableAdapter.Delete(FAT, FATFilter)
        For Each f As FENSALIX_FileRow In FIL
            f.Delete()
        Next
        ' The loop only marks rows as deleted; Save sends those deletions to the database.
        FIL.TableAdapter.Save(FIL)

        ' Recipients are filtered through the same envelope filter and deleted before the envelope
        ' rows they belong to.
        Dim ENVR As FENSALIX_EnvelopeRecipientDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeRecipientDataTable)(Me)
        Dim ENVRFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ENVR)
        ENVRFilter.Filters.AddLinkedFilter(filter)
        ENVR.TableAdapter.Delete(ENVR, ENVRFilter)

        ' Envelope rows go last, after every child table above has been cleared.
        MyBase.Delete(data, filter, IncludeChildData)

    End Sub

    Public Overloads Overrides Sub Save(data As FENSALIXDataTable, rows() As System.Data.DataRow)
        MyBase.Save(data, rows)

    End Sub

End Class

Public Class FENSALIX_EnvelopeRecipientDataTable
    Inherits baseFENSALIX_EnvelopeRecipientDataTable

    ''' <summary>
    ''' Marked obsolete so that callers use FENSALIXObjectFactory, which the methods here pass an
    ''' owner to.
    ''' </summary>
    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The Boolean only gives this overload a separate signature; its value is never read.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

    End Sub

    ''' <summary>
    ''' Loads every recipient row whose EnvelopeID matches, with all columns and ordered by
    ''' SequenceNum ascending.
    ''' </summary>
    Public Shared Function GetEnvelopeRecipientByID(EnvelopeID As Guid?) As FENSALIX_EnvelopeRecipientDataTable

        ' Being Shared, this method has no instance to pass to the factory, unlike the adapter
        ' methods above.
        Dim EnvelopeRec As FENSALIX_EnvelopeRecipientDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeRecipientDataTable)()
        Dim EnvelopeRecFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(EnvelopeRec)
        EnvelopeRecFilter.Columns.AddAllColumns(False, False)
        EnvelopeRecFilter.Filters.SetColumnFilter(EnvelopeRec.EnvelopeIDColumn, EnvelopeID)
        EnvelopeRecFilter.SortOrders.SetColumnSortOrder(SortDirection.Ascending, EnvelopeRec.SequenceNumColumn)
        EnvelopeRec.TableAdapter.Load(EnvelopeRec, EnvelopeRecFilter)
        Return EnvelopeRec

    End Function

End Class
