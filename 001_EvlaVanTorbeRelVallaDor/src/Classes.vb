Imports System.Collections.Generic
Imports System.Threading
Imports System.Data
Imports System.Data.SqlClient
Imports EvlaVan.TorbeRel
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.ComponentModel
Imports System.Reflection
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic
Imports System.Text


#Region "Operation Canceller"

Public Class FENSALIXOperationCanceller


  Private Shared m_Lock As New Object
  Private Shared m_clnThreads As New Dictionary(Of Integer, FENSALIXOperationCancellerRequest)


  Public Shared Property AbortTimeOut As Integer = 300


  ' Code after this line called by calling object
  ' -------------------------------------------------

  '''<summary>
  '''Request the thread at ThreadID to abort itself at it's next interval
  '''</summary> 
  Public Shared Sub RequestCancelOperation(ThreadID As Integer, AbortMessage As String)
    SyncLock m_Lock
      ' The first request for a thread wins. A later request keeps the original message and
      ' creation time, so the timeout is counted from the first request.
      If Not m_clnThreads.ContainsKey(ThreadID) Then
        Dim fensalixOperationCancellerRequest As FENSALIXOperationCancellerRequest
        fensalixOperationCancellerRequest = New FENSALIXOperationCancellerRequest(AbortMessage)
        m_clnThreads(ThreadID) = fensalixOperationCancellerRequest
      End If
    End SyncLock
  End Sub
  Public Shared Sub RequestCancelOperation(t As Thread, AbortMessage As String)
    FENSALIXCheck.CheckNotNothing(t, "t")
    RequestCancelOperation(t.ManagedThreadId, AbortMessage)
  End Sub


  '''<summary>
  '''Remove operational cancel request to the thread at ThreadID
  '''</summary>
  Public Shared Sub RemoveRequestToCancelOperation(ThreadID As Integer)
    SyncLock m_Lock
      If m_clnThreads.ContainsKey(ThreadID) Then
        m_clnThreads.Remove(ThreadID)
      End If
    End SyncLock
  End Sub
  Public Shared Sub RemoveRequestToCancelOperation(t As Thread)
    RemoveRequestToCancelOperation(t.ManagedThreadId)
  End Sub
  '''<summary>
  '''Remove operational cancel request to the thread at ThreadID
  '''</summary>
  Public Shared Sub RemoveRequestToCancelOperationForCurrentThread()
    RemoveRequestToCancelOperation(Thread.CurrentThread.ManagedThreadId)
  End Sub


  '''<summary>
  '''Check if the thread requested cancellation. If it has then throw a FENSALIXAbortOperationException
  '''</summary>
  Private Shared Sub CheckCancelThread(ThreadID As Integer, IgnoreCancelRequestsYoungerThanSeconds As Integer)
    SyncLock m_Lock
      If m_clnThreads.ContainsKey(ThreadID) Then
        Dim fensalixOperationCancellerRequest As FENSALIXOperationCancellerRequest = m_clnThreads.Item(ThreadID)
        ' A request is only acted on once its age reaches the threshold; with 0 any pending
        ' request fires. It is removed before the throw, so each request raises the exception
        ' only once.
        If FENSALIXDateTimeLibrary.UtcNow.Subtract(fensalixOperationCancellerRequest.RequestCreated).TotalSeconds >= IgnoreCancelRequestsYoungerThanSeconds Then
          m_clnThreads.Remove(ThreadID)
          Throw New FENSALIXAbortOperationException(fensalixOperationCancellerRequest.Message)
        End If
      End If
    End SyncLock
  End Sub
  Public Shared Sub CheckCancelCurrentThread()
    CheckCancelThread(Thread.CurrentThread.ManagedThreadId, 0)
  End Sub


  '''<summary>
  '''If the thread has requested cancellation and the cancel request has been there longer than AbortTimeOut then we can assume the thread is stuck somehow. Force a thread abort command
  '''</summary>
  Public Shared Sub ForceThreadToAbortIfRequestHasTimedOut(t As Thread)
    FENSALIXCheck.CheckNotNothing(t, "t")
    SyncLock m_Lock
      If m_clnThreads.ContainsKey(t.ManagedThreadId) Then
        Try
          ' SyncLock is re-entrant for the same thread, so taking m_Lock again inside
          ' CheckCancelThread does not deadlock. The check only throws once the request is at
          ' least AbortTimeOut seconds old (300 by default). That throw also removes the
          ' request, so the catch below aborts the thread once, with the request message.
          CheckCancelThread(t.ManagedThreadId, AbortTimeOut)
        Catch ex As Exception
          t.Abort(ex.Message)
        End Try
      End If
    End SyncLock
  End Sub


  '''<summary>
  ''' Check if the exception thrown is a FENSALIXAbortOperationException or a ThreadAbortException and rethrow it, else ignore
  '''</summary>
  Public Shared Sub ReThrowIfExceptionIsOperationCancelledException(ex As Exception)
    If ex IsNot Nothing Then
      Dim t As Type = ex.GetType
      ' This is an exact type match, so subclasses of these exceptions are not rethrown and are
      ' ignored like any other exception.
      If t.Equals(GetType(FENSALIXAbortOperationException)) OrElse t.Equals(GetType(ThreadAbortException)) Then
        Throw ex
      End If
    End If
  End Sub


End Class

Public Class FENSALIXOperationCancellerRequest

  Public Sub New(Message As String)
    ' VB Trim returns "" for Nothing, so Message is never Nothing.
    m_strMessage = Trim(Message)
    ' This must use the same clock as the age check in CheckCancelThread, or request ages are
    ' measured across different clocks.
    m_RequestCreated = FENSALIXDateTimeLibrary.UtcNow
  End Sub


  Private m_strMessage As String = Nothing
  Private m_RequestCreated As DateTime

  Public ReadOnly Property Message As String
    Get
      Return m_strMessage
    End Get
  End Property

  Public ReadOnly Property RequestCreated As DateTime
    Get
      Return m_RequestCreated
    End Get
  End Property

End Class

#End Region

#Region "CategoryFormatter"

Public Class FENSALIXCategoryFormatter

  '''<summary>
  ''' Alter the categories for a table row
  '''</summary>
  Private m_Row As FENSALIXDataRow = Nothing
  Private m_strCategoryColumnName As String

  '''<summary>
  ''' Initialise the global object with the categories we want (independant instance)
  '''</summary>
  Public Sub Initialise(row As FENSALIXDataRow, strCategoryColumnName As String)
    'Validate row and column
    FENSALIXCheck.CheckNotNothing(row, "row")
    Dim objCategoryColumn As FENSALIXDataColumn = row.Table.FindColumn(strCategoryColumnName, True)
    FENSALIXCheck.CheckCondition(objCategoryColumn IsNot Nothing, "Column '{0}' does not exist in the row", strCategoryColumnName)
    FENSALIXCheck.CheckCondition(objCategoryColumn.DataType.Equals(GetType(String)), "Column '{0}' is not a string type", strCategoryColumnName)
    'Save the row
    m_Row = row
    m_strCategoryColumnName = strCategoryColumnName
  End Sub

  Private Sub CheckIsInitialised()
    FENSALIXCheck.CheckCondition(m_Row IsNot Nothing, "Initialise() has not been called")
  End Sub

  '''<summary>
  ''' (Require independant instance) Read/Write the current categories string for the global row
  '''</summary>
  Public Property Value As String
    Get
      CheckIsInitialised()
      ' Null and blank values both read as "", so callers never see Nothing here.
      If m_Row.IsNull(m_strCategoryColumnName) Then
        Return ""
      ElseIf FENSALIXBlankLibrary.IsBlank(m_Row.Item(m_strCategoryColumnName)) Then
        Return ""
      Else
        Return m_Row.Item(m_strCategoryColumnName)
      End If

    End Get
    Set(ByVal Value As String)
      CheckIsInitialised()
      ' An empty string stores Nothing. Any other value is split, de-duplicated and sorted
      ' before storing.
      If Len(Value) = 0 Then
        m_Row.Item(m_strCategoryColumnName) = Nothing
      Else
        m_Row.Item(m_strCategoryColumnName) = ReformatCategoryString(Value)
      End If
    End Set
  End Property

  '''<summary>
  ''' Return the safely formatted category string for the category rows
  '''</summary>
  Public Shared Function ReformatCategoryStringFromRows(rows() As FENSALIX_CategoryRow) As String
    If rows IsNot Nothing AndAlso rows.Length > 0 Then
      Dim ldictVerifiedCategories As New List(Of String)
      For Each row As FENSALIX_CategoryRow In rows
        ldictVerifiedCategories.Add(row.Category)
      Next
      Return SortCategoriesAndReturnAsCSVList(ldictVerifiedCategories.ToArray)
    Else
      Return ""
    End If
  End Function

  Public Shared Function SplitCategories(strCategoryCSV As String) As String()
    If Len(strCategoryCSV) = 0 Then
      Return New String() {}
    Else
      ' Empty entries are dropped, but spaces are kept: "a,,b" gives {"a","b"} and "a, b" gives
      ' {"a"," b"}.
      Dim arrCategories As String() = strCategoryCSV.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries)
      If arrCategories Is Nothing Then arrCategories = New String() {}
      Return arrCategories
    End If
  End Function

  '''<summary>
  ''' Return the safely formatted category string
  '''</summary>
  Public Shared Function ReformatCategoryString(strCategoryString As String) As String
    Return SortCategoriesAndReturnAsCSVList(SplitCategories(strCategoryString))
  End Function

  '''<summary>
  ''' (Require independant instance) Get the categories for the global row
  '''</summary>
  Public ReadOnly Property Categories() As String()
    Get
      CheckIsInitialised()
      Return SplitCategories(Value)
    End Get
  End Property

  '''<summary>
  ''' (Require independant instance) Add a category to the row
  '''</summary>
  Public Sub AddCategory(strCategoryName As String)

    CheckIsInitialised()

    ' Redim the list with 1 extra element - then add the new element
    Dim arrCategories As String() = Me.Categories()
    ' ReDim takes the upper bound, so passing the old length grows the array by one. Example:
    ' length 2 becomes length 3 with index 2 free.
    ReDim Preserve arrCategories(arrCategories.Length)
    arrCategories(arrCategories.Length - 1) = strCategoryName
    ' This writes straight to the row, so adding to an empty row stores a single category rather
    ' than Nothing. A repeated category is collapsed.
    m_Row.Item(m_strCategoryColumnName) = SortCategoriesAndReturnAsCSVList(arrCategories)

  End Sub

  '''<summary>
  ''' (Require independant instance) Clear all current row categories and the addempt to add categories from the FENSALIX_Categories
  '''</summary>
  Public Sub ClearAndAddCategoriesFromRows(rows() As FENSALIX_CategoryRow)

    CheckIsInitialised()
    If rows IsNot Nothing AndAlso rows.Length > 0 Then
      Dim ldictVerifiedCategories As New List(Of String)
      For Each row As FENSALIX_CategoryRow In rows
        ldictVerifiedCategories.Add(row.Category)
      Next
      m_Row.Item(m_strCategoryColumnName) = SortCategoriesAndReturnAsCSVList(ldictVerifiedCategories.ToArray)
    Else
      ' No rows clears the column to Nothing.
      m_Row.Item(m_strCategoryColumnName) = Nothing
    End If

  End Sub


  '''<summary>
  ''' Convert the list of categories to a CSV string and ensure the categories are in alphabetical order
  '''</summary>
  Private Shared Function SortCategoriesAndReturnAsCSVList(arrCategories() As String) As String

    ' Add all categories to a list
    Dim ldictUniqueCategories As New List(Of String)
    For Each strCategory As String In arrCategories
      ' Only add to the list once
      If Not ldictUniqueCategories.Contains(strCategory) Then
        ldictUniqueCategories.Add(strCategory)
      End If
    Next

    ' Now let the list sort the categories and generate the CSV string
    Dim sb As New StringBuilder
    ' This sorts with the default string comparison, so the stored order follows the current
    ' culture.
    For Each strCategory As String In (From str As String In ldictUniqueCategories Order By str)
      If sb.Length > 0 Then
        sb.Append(",")
      End If
      sb.Append(strCategory)
    Next

    Return sb.ToString()

  End Function

  '''<summary>
  ''' (Require independant instance) Remove this category from the row
  '''</summary>
  Public Sub RemoveCategory(strCategoryName As String)

    CheckIsInitialised()

    Dim arrCategories() As String = Me.Categories()
    Dim sb As New StringBuilder
    For Each strCat As String In arrCategories
      ' Matching ignores case and removes every match. The remaining order is kept without
      ' re-sorting. Removing the last category stores "" rather than Nothing.
      If Not String.Equals(strCat, strCategoryName, StringComparison.OrdinalIgnoreCase) Then
        If sb.Length > 0 Then
          sb.Append(",")
        End If
        sb.Append(strCat)
      End If
    Next
    m_Row.Item(m_strCategoryColumnName) = sb.ToString()

  End Sub

End Class

#End Region

#Region "CategoryLibrary"

Public Class FENSALIXCategoryLibrary

  Public Shared ReadOnly Property ExecutionContextString As String
    Get
      ' This is the execution context name under which category saves run.
      Return "Categories"
    End Get
  End Property

  ''' <summary>
  ''' Nothing is saved when the table has no category column. SelectedRows must belong to
  ''' OriginalTable's schema, because key and category values are copied by column name.
  ''' </summary>
  Public Shared Sub SaveCategoriesToDatabase(OriginalTable As FENSALIXDataTable, SelectedRows() As FENSALIXDataRow)
    'create a copy of table with primary key set
    If OriginalTable.FindColumn(FENSALIXDataTable.CategoryColumnName, True) IsNot Nothing Then ' Ensure tha table is a category table 
      ' Clone copies the schema and keys but no rows, so only the rows built below are saved.
      Dim cpyTable As FENSALIXDataTable = OriginalTable.Clone
      'Create the new copy of the rows
      For Each OriginalRow As FENSALIXDataRow In SelectedRows
        Dim NewRow As FENSALIXDataRow = cpyTable.NewRow
        'set the values of the primary keys to create a correlation between original and copy Table
        For Each col As FENSALIXDataColumn In cpyTable.PrimaryKey
          NewRow.Item(col.ColumnName) = OriginalRow.Item(col.ColumnName)
        Next
        cpyTable.Rows.Add(NewRow)
        ' AcceptChanges marks the new row Unchanged holding only its key values, so the category
        ' written on the next line leaves the row Modified rather than Added. The save can then
        ' only update existing rows by key. This call must stay between Rows.Add and the
        ' category assignment.
        NewRow.AcceptChanges()
        NewRow.Item(FENSALIXDataTable.CategoryColumnName) = OriginalRow.Item(FENSALIXDataTable.CategoryColumnName) 'set the category on thr newRow
      Next
      'Ensure that changes will only save primary PK and the categories
      For Each col As DataColumn In cpyTable.Columns
        If TypeOf col Is FENSALIXDataColumn Then
          DirectCast(col, FENSALIXDataColumn).IsColumnLoaded = False
        End If
      Next
      For Each pkCol As FENSALIXDataColumn In cpyTable.PrimaryKey
        cpyTable.FindColumn(pkCol.ColumnName, True).IsColumnLoaded = True
      Next
      cpyTable.FindColumn(FENSALIXDataTable.CategoryColumnName, True).IsColumnLoaded = True
      cpyTable.DisableDataValidation = True
      'save the copy
      Using clnContext As New FENSALIXExecutionContext(ExecutionContextString)
        cpyTable.TableAdapter.Save(cpyTable)
      End Using
    End If

  End Sub

End Class

#End Region

#Region "CCCAPILog"

Public Class CCCAPILog

  ''' <summary>
  ''' Creates a table named 'APILog' if doesn't exist
  ''' Inserts the description with the current DateTime into the table.
  ''' </summary>
  ''' <param name="Description"></param>
  Public Shared Sub InsertLog(Description As String)
    ' Every failure, including a failed create or insert, is swallowed, so logging never throws
    ' to the caller.
    Try
      Dim lDB = FENSALIXObjectFactory.CreateObject(Of DataAccess.FENSALIXDataCommandLibrary)

      Dim lSQL As String = "IF NOT EXISTS(SELECT * FROM INFORMATION_SCHEMA.TABLES WHERe TAble_name='APILog') " &
        "SELECT 0 Else SELECT 1"
      Dim lParams As New DataAccess.FENSALIXDataCommandParameters(lSQL, DataAccess.CommandType.Text, Nothing, Nothing)
      ' The scalar is 1 when APILog exists and 0 when it doesn't, so the table is only created
      ' on the 0 path.
      If Not FENSALIXDataTypeConverter.Convert(Of Boolean)(lDB.CommandExecuteScalar(lParams)) Then
        lSQL =
          "CREATE TABLE [dbo].[APILog]([Description] [varchar](max) NULL,[DateTime] [datetime] NULL) " &
          "ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]"
        Dim Createparams As New DataAccess.FENSALIXDataCommandParameters(lSQL, System.Data.CommandType.Text, "", Nothing)
        lDB.CommandExecute(Createparams)
      End If

      ' There is no column list, so the values rely on the table's column order: Description,
      ' then DateTime.
      Dim lInsSQL = "Insert Into APILog Values(@Description,@DateTime)"
      Dim lInsParams As New DataAccess.FENSALIXDataCommandParameters(lInsSQL, System.Data.CommandType.Text, "", Nothing)

      lInsParams.AddParameter("@Description", Description)
      ' This stores local time, while the cancel requests above use
      ' FENSALIXDateTimeLibrary.UtcNow.
      lInsParams.AddParameter("@DateTime", DateTime.Now)
      lDB.CommandExecute(lInsParams)

    Catch ex As Exception
    End Try


  End Sub

End Class

#End Region


#Region "Array Library"

Public Class FENSALIXArrayLibrary

  Private Sub New()
  End Sub


  Public Shared Function ArrayContainsItem(Of T As Class)(ItemsToSearch As IEnumerable(Of T), ItemToFind As T) As Boolean

    For Each obj As T In ItemsToSearch
      ' This compares references, not Equals, so an equal but distinct object is not found.
      If obj Is ItemToFind Then
        Return True
      End If
    Next

    Return False

  End Function

  '''<summary>
  ''' Take an array, determine the length of the tailing Nothing fields and reDim the array to this length
  ''' If the array is empty then do nothing
  '''</summary>
  Public Shared Sub TrimEndArray(Of T As Class)(ByRef Array As T())

    Dim intNothingCount As Integer
    Dim i As Integer
    For i = Array.Length - 1 To 0 Step -1 'loop backwards from the last element to the start of the array
      If Array(i) IsNot Nothing Then Exit For 'if not nothing then exit For-Loop
      intNothingCount += 1
    Next

    ' Example: {a, Nothing, Nothing} counts 2 and keeps upper bound 0, leaving length 1. An
    ' all-Nothing array of length 3 becomes ReDim (-1), an empty array. An empty array skips the
    ' loop and is left as is.
    If intNothingCount > 0 Then ReDim Preserve Array(Array.Length - 1 - intNothingCount) 'reDim the array without the Nothing elements at the tail

  End Sub

  '''<summary>
  ''' Compare the two arrays and determine if they are the same, comapring each element within the array and doing a
  ''' standard equality compaire in each case. (So a is equal to if a Equals() b returns true)
  '''</summary>
  Public Shared Function IsArrayEqual(Of T)(Array1() As T, Array2() As T) As Boolean
    If Array1 IsNot Nothing AndAlso Array2 IsNot Nothing Then
      If Array1.Length <> Array2.Length Then
        Return False
      Else
        Dim i As Integer
        For i = 0 To Array1.Length - 1
          ' Object.Equals treats two Nothing elements as equal and Nothing against a value as
          ' unequal.
          If Not Object.Equals(Array1(i), Array2(i)) Then
            Return False
          End If
        Next
        Return True
      End If
    ElseIf Array1 Is Nothing AndAlso Array2 Is Nothing Then
      Return True
    Else
      Return False
    End If
  End Function

End Class

#End Region

#Region "Assembly Libraries"

Public Class FENSALIXAssemblyLibrary

  '''<summary>
  ''' Get the main startup assembly
  '''</summary>
  Private Shared m_MainApplicationAssembly As Assembly
  Public Shared Property MainApplicationAssembly() As Assembly
    Get
      If m_MainApplicationAssembly Is Nothing Then
        ' GetEntryAssembly can return Nothing when there is no managed entry point. The getter
        ' then retries on every call until a value is set.
        m_MainApplicationAssembly = System.Reflection.Assembly.GetEntryAssembly
      End If
      Return m_MainApplicationAssembly
    End Get
    Set(ByVal Value As Assembly)
      ' The version properties cache their first result, so a new assembly set here does not
      ' change versions already read.
      m_MainApplicationAssembly = Value
    End Set
  End Property


  '''<summary>
  ''' Return all assemblies loaded by the current executing domain
  '''</summary>
  Public Shared Function GetLoadedAssemblies() As IEnumerable(Of Assembly)
    Return AppDomain.CurrentDomain.GetAssemblies
  End Function

  '''<summary>
  ''' Returns the current entry application version number
  '''</summary>
  Private Shared m_AssemblyVersion As FENSALIXVersion
  Public Shared ReadOnly Property ApplicationAssemblyVersion() As FENSALIXVersion
    Get
      ' These lazy caches are not synchronised, so concurrent first reads may each compute the
      ' value.
      If m_AssemblyVersion Is Nothing Then
        m_AssemblyVersion = GetAssemblyVersion(MainApplicationAssembly) 'get version number from the main application assembly
      End If
      Return m_AssemblyVersion
    End Get
  End Property

  '''<summary>
  ''' Returns the current entry application file version number
  '''</summary>
  Private Shared m_FileVersion As FENSALIXVersion
  Public Shared ReadOnly Property ApplicationFileVersion() As FENSALIXVersion
    Get
      If m_FileVersion Is Nothing Then
        m_FileVersion = GetAssemblyFileVersion(MainApplicationAssembly) 'get file version number from the main application assembly
      End If
      Return m_FileVersion
    End Get
  End Property
  '''<summary>
  ''' Returns the file version number of the FENSALIX Library assembly
  '''</summary>
  Private Shared m_CAFVersion As FENSALIXVersion
  Public Shared ReadOnly Property CAFVersion() As FENSALIXVersion
    Get
      If m_CAFVersion Is Nothing Then
        m_CAFVersion = GetAssemblyFileVersion(GetType(FENSALIXStringLibrary).Assembly) 'get file version number from the FENSALIX Library assembly
      End If
      Return m_CAFVersion
    End Get
  End Property


  Public Shared Function GetAssemblyFileVersion(asm As Assembly) As FENSALIXVersion

    ' Nothing falls back to the main application assembly. Only if that is also Nothing is an
    ' empty version returned.
    If asm Is Nothing Then asm = MainApplicationAssembly
    Dim strVersion As String = ""
    If asm IsNot Nothing Then
      Dim fileVersionAttr As AssemblyFileVersionAttribute
      fileVersionAttr = FindAssemblyAttribute(Of AssemblyFileVersionAttribute)(asm)
      If fileVersionAttr IsNot Nothing Then strVersion = fileVersionAttr.Version
    End If

    If Len(strVersion) > 0 Then
      If strVersion.Contains("(") Then strVersion = strVersion.Substring(0, strVersion.IndexOf("(", StringComparison.Ordinal))
      ' Split always returns at least one element, so the Else branch below is reached only
      ' through the outer test.
      Dim arrVersionChunks() As String = strVersion.Split(".")
      If arrVersionChunks IsNot Nothing AndAlso arrVersionChunks.Length > 0 Then
        Dim intMajor As Integer = 0
        Dim intMinor As Integer = 0
        Dim intBuild As Integer = 0
        Dim intRevision As Integer = 0
        ' A non-numeric chunk fails the implicit conversion to Integer and throws. Missing parts
        ' stay 0, so "2.5" gives 2.5.0.0.
        intMajor = Trim(arrVersionChunks(0))
        If arrVersionChunks.Length >= 2 Then intMinor = Trim(arrVersionChunks(1))
        If arrVersionChunks.Length >= 3 Then intBuild = Trim(arrVersionChunks(2))
        If arrVersionChunks.Length >= 4 Then intRevision = Trim(arrVersionChunks(3))
        Return New FENSALIXVersion(intMajor, intMinor, intBuild, intRevision)
      Else
        Return New FENSALIXVersion
      End If
    Else
      Return New FENSALIXVersion
    End If


  End Function

  Public Shared Function FindAssemblyAttribute(Of T As Attribute)(Assembly As Assembly) As T
    Dim attrs As System.Array
    attrs = Assembly.GetCustomAttributes(False)
    For Each attr As Attribute In attrs
      Dim typedAttr As T = TryCast(attr, T)
      If typedAttr IsNot Nothing Then
        ' Only the first attribute of type T is returned. Nothing means the assembly has none.
        Return typedAttr
      End If
    Next
    Return Nothing
  End Function


  Public Shared Function GetAssemblyVersion(asm As Assembly) As FENSALIXVersion
    Dim versionInfo As New AssemblyName(asm.FullName) 'Compare the version of the assembly with the reference version, this ignores all product attributes
    Dim version As Version = versionInfo.Version
    Return New FENSALIXVersion(version.Major, version.Minor, version.Build, version.Revision)
  End Function

  Public Shared Function GetAssemblyDescription(ByVal asm As Assembly) As String
    Dim strResult As String = ""
    Dim versionInfo As New AssemblyName(asm.FullName)  'Compare the version of the assembly with the reference version, this ignores all product attributes
    Dim strLocation As String = ""
    ' Each part is read separately, so one failure still leaves the others in the result.
    Try
      strLocation = asm.Location
    Catch ex As Exception
    End Try
    Dim strAssemblyVersion As String = Nothing
    Try
      strAssemblyVersion = GetAssemblyVersion(asm).ToString
    Catch ex As Exception
    End Try
    Dim strAssemblyFileVersion As String = Nothing
    Try
      strAssemblyFileVersion = GetAssemblyFileVersion(asm).ToString
    Catch ex As Exception
    End Try
    Try
      ' The output order is name, assembly version, file version, then location.
      strResult = String.Format("{0}, {2}, File {3},   {1}", versionInfo.Name, strLocation, strAssemblyVersion, strAssemblyFileVersion)
    Catch ex As Exception
      strResult = asm.FullName
    End Try
    Return strResult
  End Function

End Class

#End Region

#Region "Base Shared Provider Library"

Public Class CCCbaseSharedProviderLibrary(Of T As ICCCProvider)
  ''' <summary>
  ''' A shared field in a generic class is separate for each T, so each provider type keeps its
  ''' own instance.
  ''' </summary>
  Private Shared m_Instance As T

  '''<summary>
  ''' Initialise one instance of the object that is used for all calls in the application, generally no state variables should be present in the object
  ''' if they are you must be very careful to ensure that multiple threads modifying the same object cannot affect each other
  ''' The object must be a sub-class of ICCCProvider
  '''</summary>
  Public Shared Function GetInstance() As T
    ' This check is not locked, so two threads on first use may each create an instance; the
    ' last one written is kept.
    If m_Instance Is Nothing Then
      m_Instance = FENSALIXObjectFactory.CreateObject(Of T)()
    End If
    Return m_Instance
  End Function

  '''<summary>
  ''' Initialise one instance of the object that is used for all calls in the application, generally no state variables should be present in the object
  ''' if they are you must be very careful to ensure that multiple threads modifying the same object cannot affect each other
  ''' The object must be a sub-class of ICCCProvider
  '''</summary>
  Public Shared Sub SetInstance(ByVal NewGlobalInstance As T)
    ' Passing Nothing makes the next GetInstance create a new instance from the factory.
    m_Instance = NewGlobalInstance
  End Sub

End Class

#End Region

#Region "Colour Theme Class"

Public Class FENSALIXColourTheme

  Public Property ThemeName As String
  Public Property ControlBackgroundColour As System.Drawing.Color
  Public Property ControlBackgroundLightColour As System.Drawing.Color
  Public Property ControlTextColour As System.Drawing.Color
  Public Property WindowBackgroundColour As System.Drawing.Color
  Public Property WindowTextColour As System.Drawing.Color
  Public Property WindowHighlightColour As System.Drawing.Color
  Public Property TabColour As System.Drawing.Color
  Public Property TabHighlightColour As System.Drawing.Color
  Public Property TabTextColour As System.Drawing.Color

End Class

#End Region
