' Enums the files name but do not define. Where a value is stored or compared with a stored
' value, each member takes the value of the existing enum that the stored column holds.

#Region "Class FENSALIXDataLibrary"
''' <summary>
''' Holds the data source column kinds as the SQL formatter names them. The values are those of
''' the stored <see cref="VallaDor.ColumnType"/> that the column rows hold.
''' </summary>
Public Class FENSALIXDataLibrary
    Public Enum ColumnType As Byte
        ''' <summary>No column type: a placeholder column, selected as NULL.</summary>
        Hidden = VallaDor.ColumnType.Unspecified
        Regular = VallaDor.ColumnType.DBColumn
        Linked = VallaDor.ColumnType.LinkedColumn
        Expression = VallaDor.ColumnType.ExpressionColumn
        HardCoded = VallaDor.ColumnType.HardCodedValue
        ''' <summary>A database column the program only reads; selected like a regular column.</summary>
        HasDefault = VallaDor.ColumnType.ReadOnlyColumn
    End Enum
End Class
#End Region

#Region "Enum MatrixAggregationType"
''' <summary>
''' Matrix aggregation IDs are stored as <see cref="AggregateFunction"/> values.
''' </summary>
Public Enum MatrixAggregationType As Byte
    NotSet = AggregateFunction.None
    Pivot = AggregateFunction.Pivot
End Enum
#End Region

#Region "Enum ValueExpressionType"
''' <summary>
''' The value kinds of a data update column. ValueExpressionType is stored as a
''' <see cref="ColumnType"/>: a constant is a hard-coded value, and a value the user entered is
''' SQL text passed to the server as it is.
''' </summary>
Public Enum ValueExpressionType As Byte
    DBColumn = ColumnType.DBColumn
    Expression = ColumnType.ExpressionColumn
    Constant = ColumnType.HardCodedValue
    UserEnteredValue = ColumnType.SQLOnlyExpressionColumn
End Enum
#End Region

#Region "Enum ENUM_TextCase"
''' <summary>
''' TextCaseID values as stored, which are <see cref="TextCase"/> values.
''' </summary>
Public Enum ENUM_TextCase As Byte
    NoCaseSpecified = TextCase.NoCaseEnforced
    Upper = TextCase.UpperCase
    Lower = TextCase.LowerCase
    SentenceCase = TextCase.SentenceCase
End Enum
#End Region

#Region "Enum ENUM_TextAlign"
''' <summary>
''' TextAlignID values as stored, which are <see cref="TextAlign"/> values.
''' </summary>
Public Enum ENUM_TextAlign As Byte
    Left = TextAlign.Left
    Center = TextAlign.Center
    Right = TextAlign.Right
End Enum
#End Region

#Region "Enum ColumnLookupType"
''' <summary>
''' Lookup kinds of a data source column, stored as <see cref="LookupType"/> values.
''' </summary>
Public Enum ColumnLookupType As Byte
    EitherDataSourceOrAdHocRowList = LookupType.UseLookupDataSource
End Enum
#End Region

#Region "Enum FENSALIX_EnvelopeRecipientRoleEnum"
''' <summary>
''' Recipient roles as stored, which are <see cref="EnvelopeRecipientRole"/> values.
''' </summary>
Public Enum FENSALIX_EnvelopeRecipientRoleEnum
    Signer = EnvelopeRecipientRole.NeedsToSign
End Enum
#End Region

#Region "Enum FENSALIX_Envelope_SigningStatus"
''' <summary>
''' Passed by the Signable sender where SetEnvelopeRowStatus takes the provider whose signing
''' statuses are looked up, so its value is that of <see cref="Providers.Signable"/>.
''' </summary>
Public Enum FENSALIX_Envelope_SigningStatus
    Sent = Providers.Signable
End Enum
#End Region

#Region "Class FENSALIXConnectionDataObjects"
Public Class FENSALIXConnectionDataObjects
    ''' <summary>
    ''' What is kept of a sent email. RecordingOptionID is stored as a
    ''' <see cref="MessageRecordingOption"/>: no record deletes it, details only keeps the row
    ''' without its body.
    ''' </summary>
    Public Enum EmailRecordingOption As Byte
        CompletelyDeleteTheEmailRecord = MessageRecordingOption.NoRecord
        KeepTheEmailRecordButRemoveTheMessageBody = MessageRecordingOption.DetailsOnly
    End Enum
End Class
#End Region

#Region "Class CCCEnums"
Public Class CCCEnums
    ''' <summary>
    ''' Chart aggregation IDs are stored as <see cref="AggregateFunction"/> values; the group
    ''' column is the one not aggregated.
    ''' </summary>
    Public Enum ChartAggregationTypes As Byte
        GroupColumn = AggregateFunction.GroupBy
    End Enum
End Class
#End Region
