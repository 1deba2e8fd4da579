Option Explicit On

Imports System.Text

Imports EvlaVan.TorbeRel.VallaDor.DataAccess

'''<summary>
'''Represents the strongly typed DataTable class
'''</summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_ProductDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_ProductRow, FENSALIXDataTableAdapter)

  ''' <summary>
  ''' The three fields are created in InitClass and re-bound by name in InitVars when they no longer
  ''' belong to this table. Code and ObjectItem together form the primary key.
  ''' </summary>
  Private columnCode As FENSALIXDataColumn
  Private columnLastModifiedDate As FENSALIXDataColumn
  Private columnObjectItem As FENSALIXDataColumn
  ''' <summary>
  ''' Only forwards to the base handler, so nothing here reacts to changed values.
  ''' </summary>
  Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
    MyBase.OnColumnChanged(e)
  End Sub


  ''' <summary>
  ''' The base receives the table name, and InitClass then builds the three columns and the
  ''' composite key.
  ''' </summary>
  Friend Sub New()
    MyBase.New("FENSALIX_Product")
    ' * Initialise.
    InitClass()
  End Sub


  ''' <summary>
  ''' The identifier has a fixed value even though a new Guid is built on each read.
  ''' </summary>
  Public Overrides ReadOnly Property DataSourceID As Guid
    Get
      Return New System.Guid("95ef6657-9d00-43ba-8df2-cba76142c184")
    End Get
  End Property

  Public ReadOnly Property CodeColumn() As FENSALIXDataColumn
    Get
      Return Me.columnCode
    End Get
  End Property

  Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
    Get
      ' Unlike the other accessors, this one re-fetches the column through FindColumn whenever the
      ' field is empty or belongs to another table.
      If (Me.columnLastModifiedDate Is Nothing) OrElse (Not Object.ReferenceEquals(Me.columnLastModifiedDate.Table, Me)) Then Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
      Return Me.columnLastModifiedDate
    End Get
  End Property

  Public ReadOnly Property ObjectItemColumn() As FENSALIXDataColumn
    Get
      Return Me.columnObjectItem
    End Get
  End Property

  Public Overrides Sub InitVars()
    ' Only the Code field is tested, and the other two are re-bound along with it. columnCode must
    ' already be set, as InitClass ensures before it calls this method.
    If (Not Object.ReferenceEquals(Me.columnCode.Table, Me)) Then

      Me.columnCode = CType(MyBase.Columns("Code"), FENSALIXDataColumn)

      If Not (Me.columnCode Is Nothing) Then

        ' These Guids and required flags must match the ones InitClass assigns to the same
        ' columns.
        Me.columnCode.DataSourceColumnID = New Guid("45d8b58a-ddf3-4ecb-9dd2-6112ae9d1fbf")
        Me.columnCode.ColumnType = ColumnType.DBColumn
        Me.columnCode.DBIsRequired = True
      End If

      Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)

      If Not (Me.columnLastModifiedDate Is Nothing) Then
        Me.columnLastModifiedDate.DataSourceColumnID = New Guid("90f18641-44be-4404-8434-48203be65920")
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False
      End If

      Me.columnObjectItem = CType(MyBase.Columns("ObjectItem"), FENSALIXDataColumn)

      If Not (Me.columnObjectItem Is Nothing) Then
        Me.columnObjectItem.DataSourceColumnID = New Guid("c8e7ae11-9114-4f43-9a9c-30d1359df775")
        Me.columnObjectItem.ColumnType = ColumnType.DBColumn
        Me.columnObjectItem.DBIsRequired = True
      End If


    End If
  End Sub

  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True

    ' Code and ObjectItem are both limited to 50 characters and forbid null, because both are part
    ' of the primary key.
    Me.columnCode = New FENSALIXDataColumn("Code", GetType(System.String), Nothing, MappingType.Element, New Guid("45d8b58a-ddf3-4ecb-9dd2-6112ae9d1fbf"))
    MyBase.Columns.Add(Me.columnCode)
    Me.columnCode.ColumnType = ColumnType.DBColumn
    Me.columnCode.DBIsRequired = True
    Me.columnCode.MaxLength = 50
    Me.columnCode.AllowDBNull = False

    Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, MappingType.Element, New Guid("90f18641-44be-4404-8434-48203be65920"))
    MyBase.Columns.Add(Me.columnLastModifiedDate)
    Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
    Me.columnLastModifiedDate.DBIsRequired = False

    Me.columnObjectItem = New FENSALIXDataColumn("ObjectItem", GetType(System.String), Nothing, MappingType.Element, New Guid("c8e7ae11-9114-4f43-9a9c-30d1359df775"))
    MyBase.Columns.Add(Me.columnObjectItem)
    Me.columnObjectItem.ColumnType = ColumnType.DBColumn
    Me.columnObjectItem.DBIsRequired = True
    Me.columnObjectItem.MaxLength = 50
    Me.columnObjectItem.AllowDBNull = False

    ' Uniqueness applies to the pair, so the same Code may appear in several rows as long as each
    ' has a different ObjectItem.
    Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Product", New DataColumn() {Me.columnCode, Me.columnObjectItem}, True))

    ' The fields already belong to this table at this point, so InitVars re-binds nothing on first
    ' construction.
    Me.InitVars()

  End Sub

  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    Return New FENSALIX_ProductRow(builder)
  End Function
  ''' <summary>
  ''' The search scans the rows in order rather than using the key index. Since Code is only half of
  ''' the key, several rows can match, and only the first is returned, or Nothing if none match. The
  ''' VB = operator treats Nothing and "" as equal, so a Nothing argument matches an empty Code.
  ''' </summary>
  Public Function FindByCode(Code As String) As FENSALIX_ProductRow
    Return Me.FirstOrDefault(Function(row) row.Code = Code)
  End Function

End Class


''' <summary>
'''Represents strongly named DataRow class.
''' </summary>
<DebuggerStepThrough()>
Public Class FENSALIX_ProductRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_ProductDataTable)

  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

  ''' <summary>
  ''' Values are read through GetItemData with a typed conversion and written through
  ''' SetRowItemData.
  ''' </summary>
  Public Property Code() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.CodeColumn))
    End Get
    Set(ByVal value As String)
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CodeColumn, value)
    End Set
  End Property

  Public Property LastModifiedDate() As System.DateTime?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of System.DateTime?)(MyBase.GetItemData(Me.Table.LastModifiedDateColumn))
    End Get
    Set(ByVal value As System.DateTime?)
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
    End Set
  End Property

  Public Property ObjectItem() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(MyBase.GetItemData(Me.Table.ObjectItemColumn))
    End Get
    Set(ByVal value As String)
      Call FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ObjectItemColumn, value)
    End Set
  End Property

End Class

' *****************************************************************************************
' FENSALIXActivationDeactivationCode - Represents an activation / deactivation code.       
' *****************************************************************************************
Public Class FENSALIXActivationDeactivationCode

  ''' <summary>
  ''' A code key of 4 bytes appears in the code text as 8 hex characters.
  ''' </summary>
  Private Const cintCodeKeyLengthBytes As Integer = 4

  ''' <summary>
  ''' These fields are filled only by an Initialise overload. Until then they hold their defaults of
  ''' False, Nothing and 0.
  ''' </summary>
  Private m_blnIsActivationCode As Boolean
  Private m_strScrambledOrganisationID As String
  Private m_strScrambledModuleCode As String
  Private m_strActivationDeactivationCode As String
  Private m_bytMaxAppVersion As Byte


  ''' <summary>
  ''' Callers must call one of the Initialise overloads before the properties hold anything useful.
  ''' </summary>
  Public Sub New()

  End Sub


  ''' <summary>
  ''' The value is trimmed and lowercased, so case and surrounding spaces are lost. It is then
  ''' turned into ASCII bytes, where non-ASCII characters become "?", and those bytes are XORed with
  ''' the repeating key and written as hex. For example, key {&amp;H01, &amp;H02} and value "Ab "
  ''' give "ab" = 61 62, which XOR to 60 60, so the result is "6060". An empty value gives "", which
  ''' GetBytesFromHEX later refuses.
  ''' </summary>
  Friend Shared Function ScrambleValue(Key() As Byte, Value As String) As String

    FENSALIXCheck.CheckCondition((Key IsNot Nothing AndAlso Key.Length > 0), "Key was not specified")

    Value = Trim(LCase(Value))

    Dim bytValue() As Byte
    bytValue = ASCIIEncoding.ASCII.GetBytes(Value)

    Return ScrambleBytes(Key, bytValue)

  End Function


  ''' <summary>
  ''' The key index wraps, so with a 4-byte key the fifth value byte uses Key(0) again. The key is
  ''' not checked here, so callers must pass a non-empty one. Each input byte becomes two hex
  ''' characters.
  ''' </summary>
  Private Shared Function ScrambleBytes(Key() As Byte, ParamArray ValueBytes() As Byte) As String

    Dim lstXOR As New List(Of Byte)
    Dim bytCurrentKeyIndex As Integer = 0

    For intIndex As Integer = 0 To ValueBytes.Length - 1
      lstXOR.Add(CByte(ValueBytes(intIndex) Xor Key(bytCurrentKeyIndex)))

      bytCurrentKeyIndex += 1
      If bytCurrentKeyIndex >= Key.Length Then bytCurrentKeyIndex = 0
    Next

    Return GetHEXFromBytes(lstXOR.ToArray)

  End Function

  ''' <summary>
  ''' XOR with the same key reverses ScrambleBytes, and the result is then decoded as ASCII and
  ''' normalised in the same way as ScrambleValue.
  ''' </summary>
  Private Shared Function UnScrambleValue(Key() As Byte, Value As String) As String

    Dim bytUnscrambled() As Byte = UnScrambleValueAndGetAsBytes(Key, Value)
    UnScrambleValue = Trim(LCase(ASCIIEncoding.ASCII.GetString(bytUnscrambled)))

  End Function


  ''' <summary>
  ''' The input is lowercased before hex parsing. A pair that is not valid hex makes CByte throw an
  ''' InvalidCastException.
  ''' </summary>
  Private Shared Function UnScrambleValueAndGetAsBytes(Key() As Byte, Value As String) As Byte()

    FENSALIXCheck.CheckCondition((Key IsNot Nothing AndAlso Key.Length > 0), "Key was not specified")

    Value = Trim(LCase(Value))

    Dim bytInput() As Byte = GetBytesFromHEX(Value)

    Dim lstXOR As New List(Of Byte)
    Dim bytCurrentKeyIndex As Integer = 0

    For intIndex As Integer = 0 To bytInput.Length - 1
      lstXOR.Add(CByte(bytInput(intIndex) Xor Key(bytCurrentKeyIndex)))

      bytCurrentKeyIndex += 1
      If bytCurrentKeyIndex >= Key.Length Then bytCurrentKeyIndex = 0
    Next

    Return lstXOR.ToArray

  End Function


  ''' <summary>
  ''' A value scrambled with a code's random key is recovered and then scrambled again with the
  ''' product table key. Two codes for the same organisation therefore differ in text but yield the
  ''' same ScrambledOrganisationID.
  ''' </summary>
  Private Shared Function ReEncodeScrambledValueForUseInTable(Value As String, ActivationCodeKey() As Byte) As String

    Dim strUnscrambledValue As String = UnScrambleValue(ActivationCodeKey, Value)
    Return ScrambleValue(FENSALIX_ProductDataTable.cProductTableScrambleKey, strUnscrambledValue)

  End Function


  ''' <summary>
  ''' Hex() gives a single digit for values of 15 or less, so a "0" is added in front. For example,
  ''' 10 becomes "A", then "0A", then "0a". Nothing or an empty array gives "".
  ''' </summary>
  Private Shared Function GetHEXFromBytes(ParamArray b() As Byte) As String

    If (b Is Nothing OrElse b.Length = 0) Then
      Return ""
    End If

    Dim strHEX As New StringBuilder()

    For intIndex As Integer = 0 To b.Length - 1

      If b(intIndex) <= 15 Then
        strHEX.Append("0")
      End If

      strHEX.Append(Hex(b(intIndex)))

    Next

    Return LCase(strHEX.ToString)

  End Function


  ''' <summary>
  ''' The input must have an even length of at least 2, and each pair of characters becomes one
  ''' byte. For example, "0a1f" becomes {10, 31}.
  ''' </summary>
  Private Shared Function GetBytesFromHEX(Value As String) As Byte()

    FENSALIXCheck.CheckCondition((Len(Value) >= 2 AndAlso ((Len(Value) Mod 2) = 0)), "Value length must be at least 2 and a multiple of 2")

    Dim lstBytes As New List(Of Byte)

    For intIndex As Integer = 0 To Len(Value) - 1 Step 2
      lstBytes.Add(CByte("&H" & Value.Substring(intIndex, 2)))
    Next

    Return lstBytes.ToArray()

  End Function


  Private Shared Function GenerateRandomKey() As Byte()

    Dim lstRandomBytes As New List(Of Byte)

    Dim objRandom As New Random()

    For intIndex = 1 To cintCodeKeyLengthBytes
      ' The upper bound of Next is exclusive, so the value is 0 to 255 and CByte never overflows.
      lstRandomBytes.Add(CByte(objRandom.Next(0, 256)))
    Next

    Return lstRandomBytes.ToArray

  End Function


  ''' <summary>
  ''' The code is laid out as "0-", then 8 hex characters of key, 2 hex characters of scrambled
  ''' version, "-", the scrambled organisation and "-" the scrambled module. With key 01020304 and
  ''' version 5, the version becomes 05 XOR 01 = 04, giving "0-0102030404-…-…". Hex output never
  ''' contains "-", so the code always splits into exactly four parts.
  ''' </summary>
  Private Sub GenerateActivationCode(OrganisationID As String, ModuleCode As String, MaxAppVersion As Byte)

    Dim strCode As New StringBuilder()

    strCode.Append("0-")

    ' * Generate a random 4 byte key.
    Dim bytKey() As Byte = GenerateRandomKey()
    strCode.Append(GetHEXFromBytes(bytKey))

    ' * Scramble the MaxAppVersion value and add it into the string in encrypted form
    strCode.Append(ScrambleBytes(bytKey, New Byte() {MaxAppVersion}))

    ' * The next section scrambles the OrgID and ModuleCode for changeover from the activation code to the ProductTable key.
    strCode.Append("-")

    ' * Scramble the ID using the random key.
    Dim strOrganisationIDScrambled As String = ScrambleValue(bytKey, OrganisationID)
    Dim strModuleCodeScrambled As String = ScrambleValue(bytKey, ModuleCode)

    Dim strOrganisationIDProductTableScrambled As String = ScrambleValue(FENSALIX_ProductDataTable.cProductTableScrambleKey, OrganisationID)
    Dim strModuleCodeProductTableScrambled As String = ScrambleValue(FENSALIX_ProductDataTable.cProductTableScrambleKey, ModuleCode)

    strCode.Append(strOrganisationIDScrambled)
    strCode.Append("-")
    strCode.Append(strModuleCodeScrambled)

    ' The stored values use the product table key rather than the random key, so they equal what
    ' Initialise(Code) later derives from the code text.
    m_strScrambledOrganisationID = strOrganisationIDProductTableScrambled
    m_strScrambledModuleCode = strModuleCodeProductTableScrambled

    m_blnIsActivationCode = True
    ' The code is lowercased to match the normalisation that Initialise(Code) applies when it
    ' reads a code back.
    m_strActivationDeactivationCode = LCase(strCode.ToString)
    m_bytMaxAppVersion = MaxAppVersion

  End Sub


  ''' <summary>
  ''' The layout is the same as an activation code except for the leading "1-" and the flag set to
  ''' False.
  ''' </summary>
  Private Sub GenerateDeactivationCode(OrganisationID As String, ModuleCode As String, MaxAppVersion As Byte)

    Dim strCode As New StringBuilder()

    strCode.Append("1-")

    ' * Generate a random 4 byte key.
    Dim bytKey() As Byte = GenerateRandomKey()
    strCode.Append(GetHEXFromBytes(bytKey))

    ' * Scramble the MaxAppVersion value and add it into the string in encrypted form
    strCode.Append(ScrambleBytes(bytKey, New Byte() {MaxAppVersion}))

    ' * The next section scrambles the OrgID and ModuleCode for changeover from the activation code to the ProductTable key.
    strCode.Append("-")

    ' * Scramble the ID using the random key.
    Dim strOrganisationIDScrambled As String = ScrambleValue(bytKey, OrganisationID)
    Dim strModuleCodeScrambled As String = ScrambleValue(bytKey, ModuleCode)

    Dim strOrganisationIDProductTableScrambled As String = ScrambleValue(FENSALIX_ProductDataTable.cProductTableScrambleKey, OrganisationID)
    Dim strModuleCodeProductTableScrambled As String = ScrambleValue(FENSALIX_ProductDataTable.cProductTableScrambleKey, ModuleCode)

    strCode.Append(strOrganisationIDScrambled)
    strCode.Append("-")
    strCode.Append(strModuleCodeScrambled)

    m_strScrambledOrganisationID = strOrganisationIDProductTableScrambled
    m_strScrambledModuleCode = strModuleCodeProductTableScrambled

    m_blnIsActivationCode = False
    m_strActivationDeactivationCode = LCase(strCode.ToString)
    m_bytMaxAppVersion = MaxAppVersion

  End Sub


  Public Sub Initialise(IsActivationCode As Boolean, OrganisationID As String, ModuleCode As String, MaxAppVersion As Byte)

    If (IsActivationCode = True) Then
      GenerateActivationCode(OrganisationID, ModuleCode, MaxAppVersion)
    Else
      GenerateDeactivationCode(OrganisationID, ModuleCode, MaxAppVersion)
    End If

  End Sub


  Public Sub Initialise(Code As String)

    ' Trimming and lowercasing mean an uppercase or padded copy of a code is accepted.
    Code = Trim(LCase(Code))
    FENSALIXCheck.CheckNotBlank(Code, "Code")

    ' * Check that all the elements needed to construct this class are present. 
    Dim strOrgID As String
    Dim strModuleCode As String
    Dim blnIsActivationCode As Boolean

    Dim arrCode() As String = Code.Split("-"c)
    FENSALIXCheck.CheckCondition((arrCode IsNot Nothing AndAlso arrCode.Length = 4), "Invalid code")

    ' A first part of "0" marks an activation code and "1" a deactivation code, and any other
    ' value fails the check.
    If (arrCode(0) = "1") Then
      blnIsActivationCode = False
    ElseIf (arrCode(0) = "0") Then
      blnIsActivationCode = True
    Else
      FENSALIXCheck.CheckCondition(False, "Invalid code")
    End If

    Dim strMaxAppVersion As String = Trim(arrCode(1))
    Dim intKeyLengthChars As Integer = cintCodeKeyLengthBytes * 2
    ' The second part must be exactly 10 characters long. A part shorter than 8 makes Substring
    ' throw, and a part of exactly 8 leaves an empty version, which GetBytesFromHEX refuses. The
    ' version must also decode to exactly one byte.
    Dim strKey As String = strMaxAppVersion.Substring(0, intKeyLengthChars)
    Dim strEncryptedMaxAppVersion As String = strMaxAppVersion.Substring(intKeyLengthChars)

    Dim bytKey() As Byte = GetBytesFromHEX(strKey)
    Dim bytMaxAppVersion As Byte() = UnScrambleValueAndGetAsBytes(bytKey, strEncryptedMaxAppVersion)
    FENSALIXCheck.CheckCondition((bytMaxAppVersion IsNot Nothing AndAlso bytMaxAppVersion.Length = 1), "Invalid code")

    ' * Re-scramble the codes according to the way they'd be stored in the database FENSALIX_Product. 
    strOrgID = ReEncodeScrambledValueForUseInTable(arrCode(2), bytKey)
    strModuleCode = ReEncodeScrambledValueForUseInTable(arrCode(3), bytKey)

    ' State is assigned only after all parsing steps succeed, so a parse that throws partway
    ' leaves the previous values in place.
    m_strActivationDeactivationCode = Code
    m_strScrambledOrganisationID = strOrgID
    m_strScrambledModuleCode = strModuleCode
    m_blnIsActivationCode = blnIsActivationCode
    m_bytMaxAppVersion = bytMaxAppVersion(0)

  End Sub

  Public ReadOnly Property IsActivationCode As Boolean
    Get
      Return m_blnIsActivationCode
    End Get
  End Property

  Public ReadOnly Property ScrambledOrganisationID As String
    Get
      Return m_strScrambledOrganisationID
    End Get
  End Property

  Public ReadOnly Property ScrambledModuleCode As String
    Get
      Return m_strScrambledModuleCode
    End Get
  End Property

  Public ReadOnly Property ActivationDeactivationCode As String
    Get
      Return m_strActivationDeactivationCode
    End Get
  End Property

  ''' <summary>
  ''' The value comes from a single byte, so it ranges from 0 to 255.
  ''' </summary>
  Public ReadOnly Property MaxAppVersion() As Byte
    Get
      Return m_bytMaxAppVersion
    End Get
  End Property

End Class
