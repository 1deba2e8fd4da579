''' <summary>
''' Fills report and data tables with plausible sample rows, either random values chosen from each
''' column's name and type or values derived from the column name and row number. The Shared entry
''' points forward to the object returned by GetInstance, and its Protected Overridable methods do
''' the work. All of them share one static generator, m_Random, and its seed, m_RandomSeed. Every
''' batch entry point calls RegenerateSeedIfNecessary first, so the generator exists before any
''' value is drawn. GetRandomValueCore reads the column name, looks for keywords in it, and hands
''' off to small pickers such as GetSurname, GetAddress1 and GetPostCode.
''' </summary>
Public Class FENSALIXSampleDataGenerator
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXSampleDataGenerator)
    ''' <summary>
    ''' Shared seed for m_Random. Zero means no seed has been taken yet, which is why GetRandomSeed
    ''' never returns 0.
    ''' </summary>
    Private Shared m_RandomSeed As Integer = 0

    Public Sub New()
        MyBase.New(False)
    End Sub
    Public Sub New(UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    ''' <summary>
    ''' Shared generator used by every picker that is given the Random property. It is rebuilt from
    ''' m_RandomSeed whenever a batch starts.
    ''' </summary>
    Private Shared m_Random As System.Random
    ''' <summary>
    ''' Creates the generator on first use through the instance's RegenerateSeedIfNecessary, so
    ''' callers can read Random before any batch method has run.
    ''' </summary>
    Public Shared ReadOnly Property Random As System.Random
        Get
            If m_Random Is Nothing Then
                FENSALIXSampleDataGenerator.GetInstance().RegenerateSeedIfNecessary()
            End If
            Return m_Random
        End Get
    End Property
    ''' <summary>
    ''' Produces predictable rows: string columns get the column name plus the row number, counting
    ''' from 1, and other columns get values from GetHeadingSeededValue. The seed is still reset
    ''' first because the instance's overridable methods may draw random values.
    ''' </summary>
    Public Shared Sub AddSampleDataUsingHeader(table As FENSALIXDataTable, RowCount As Integer)
        With FENSALIXSampleDataGenerator.GetInstance()
            .RegenerateSeedIfNecessary()
            For rowcounter As Integer = 1 To RowCount
                .AddRowUsingHeader(table, rowcounter)
            Next
            ' Runs after every row has been added, so the whole batch is accepted in one step.
            table.AcceptChanges()
        End With
    End Sub
    ''' <summary>
    ''' Adds RowCount rows of random values to an existing table. A RowCount of zero or less adds no
    ''' rows but still resets the generator and calls AcceptChanges.
    ''' </summary>
    Public Shared Sub AddSampleData(table As FENSALIXDataTable, RowCount As Integer)
        With FENSALIXSampleDataGenerator.GetInstance()
            .RegenerateSeedIfNecessary()
            For rowcounter As Integer = 1 To RowCount
                .AddRow(table)
            Next
            table.AcceptChanges()
        End With
    End Sub
    ''' <summary>
    ''' Builds a new table from the report definition and fills it. Unlike AddSampleData, the table
    ''' returned here has not had AcceptChanges called on it.
    ''' </summary>
    Public Shared Function CreateSampleDataTable(ReportDefinition As FENSALIXReportDataSet, RowCount As Integer,
                                                 IncludeNoneShowByDefaultColumns As Boolean, GenerateChartSQL As Boolean) As FENSALIXReportDataTable
        Return FENSALIXSampleDataGenerator.GetInstance().CreateSampleDataTableCore(ReportDefinition, RowCount, IncludeNoneShowByDefaultColumns, GenerateChartSQL)
    End Function
    ''' <summary>
    ''' Finds the column's metadata and effective type, then takes the keyword path in
    ''' GetRandomValueCore.
    ''' </summary>
    Public Shared Function GetRandomValue(col As FENSALIXDataColumn) As Object
        With FENSALIXSampleDataGenerator.GetInstance()
            Dim ColInfo As ICCCAvailableColumn = .GetColumnInfoForValue(col)
            Dim Type As Type = .GetTypeForValue(col)
            Dim ColumnName As String
            If ColInfo IsNot Nothing Then
                ' Names taken from column info are lowercased and stripped of spaces, so "Post
                ' Code" becomes "postcode" and matches the lowercase keyword tests in
                ' GetRandomValueCore.
                ColumnName = ColInfo.ColumnName.ToLower.Replace(" ", "")
            Else
                ' Without column info, the DataColumn name is passed as it stands, so its case and
                ' spaces are kept when the keywords are compared.
                ColumnName = col.ColumnName
            End If
            Return .GetRandomValueCore(ColInfo, ColumnName, Type, col)
        End With
    End Function

    ''' <summary>
    ''' Builds a fresh generator on each call, seeded from the current millisecond, instead of using
    ''' the shared Random. The result ranges from Min to Max minus 1. With the defaults, that is 1
    ''' to 99.
    ''' </summary>
    Public Function GetRandomNumber(Optional Min As Integer = 1, Optional Max As Integer = 100) As Integer
        Dim RandomSeed As Integer = GetRandomSeed()
        Dim rng As New System.Random(RandomSeed)
        Return rng.Next(Min, Max)
    End Function

    ''' <summary>
    ''' Passes Nothing for the column, so only ColInfo.MaxTextLength can limit the length of a
    ''' string result.
    ''' </summary>
    Public Shared Function GetRandomValue(ColInfo As ICCCAvailableColumn, ColumnName As String, Type As Type) As Object
        Return FENSALIXSampleDataGenerator.GetInstance().GetRandomValueCore(ColInfo, ColumnName, Type, Nothing)
    End Function
    ''' <summary>
    ''' Forces a new time-based seed and a new generator. Without this, repeated batches start again
    ''' from the seed already stored.
    ''' </summary>
    Public Shared Sub RegenerateSeed()
        FENSALIXSampleDataGenerator.GetInstance().RegenerateSeedCore()
    End Sub
    ''' <summary>
    ''' Shared wrapper for GetEmailCore. UseCalmelix selects the surname-based address form.
    ''' </summary>
    Public Shared Function GetEmail(RandomNumberGenerator As System.Random, UseCalmelix As Boolean) As String
        Return FENSALIXSampleDataGenerator.GetInstance().GetEmailCore(RandomNumberGenerator, UseCalmelix)
    End Function

    ''' <summary>
    ''' Checks the definition is not Nothing, resets the generator, lets the factory create the
    ''' columns, then fills RowCount rows through AddRow.
    ''' </summary>
    Protected Overridable Function CreateSampleDataTableCore(ReportDefinition As FENSALIXReportDataSet,
                                                             RowCount As Integer,
                                                             IncludeNoneShowByDefaultColumns As Boolean,
                                                             GenerateChartSQL As Boolean) As FENSALIXReportDataTable
        FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")
        RegenerateSeedIfNecessary()
        Dim table As FENSALIXReportDataTable = FENSALIXDataTableFactory.CreateDataTable(ReportDefinition, IncludeNoneShowByDefaultColumns, GenerateChartSQL)
        For rowcounter As Integer = 1 To RowCount
            AddRow(table)
        Next
        ' Runs after all rows exist, so the case adjustment covers every generated value.
        table.SetTextCase()
        Return table
    End Function

    ''' <summary>
    ''' Takes the millisecond part of the current time, 0 to 999, and turns 0 into 1. The seed
    ''' therefore falls between 1 and 999, and a stored 0 can keep meaning "not yet seeded".
    ''' </summary>
    Protected Overridable Function GetRandomSeed() As Integer
        Dim ticks As Long = Date.Now.Ticks
        Dim NewTime As Date = New Date(ticks)
        Dim RetVal As Integer = NewTime.Millisecond
        If RetVal = 0 Then
            RetVal = 1
        End If
        Return RetVal
    End Function
    ''' <summary>
    ''' Replaces the seed and the generator together, so the next values follow the new seed.
    ''' </summary>
    Protected Overridable Sub RegenerateSeedCore()
        Me.m_RandomSeed = GetRandomSeed()
        m_Random = Nothing
        m_Random = New System.Random(m_RandomSeed)
    End Sub
    'regenerates the seed based on the current time in milliseconds
    Protected Overridable Sub iRegenerateSeed()
        ' Only changes the stored seed. Whoever calls it must rebuild m_Random afterwards, as
        ' RegenerateSeedIfNecessary does.
        m_RandomSeed = GetRandomSeed()
    End Sub
    ''' <summary>
    ''' A new seed is taken only when none exists, but the generator is rebuilt from the stored seed
    ''' on every call. After the first seeding, each batch therefore replays the same sequence. For
    ''' example, two AddSampleData calls on the same column layout produce the same values.
    ''' </summary>
    Protected Overridable Sub RegenerateSeedIfNecessary()
        If Me.m_RandomSeed = 0 OrElse m_Random Is Nothing Then
            iRegenerateSeed()
        End If
        m_Random = Nothing
        m_Random = New System.Random(m_RandomSeed)
    End Sub
    ''' <summary>
    ''' Fills each column through the Shared GetRandomValue. An override of AddRow keeps the
    ''' per-column logic only if it goes on calling GetRandomValue.
    ''' </summary>
    Protected Overridable Sub AddRow(t As FENSALIXDataTable)
        FENSALIXCheck.CheckNotNothing(t, "t")
        Dim newrow As DataRow
        Dim col As FENSALIXDataColumn
        newrow = t.NewRow()
        For Each col In t.Columns
            newrow.Item(col) = GetRandomValue(col)
        Next
        t.Rows.Add(newrow)
    End Sub
    ''' <summary>
    ''' For a string column named "Code" on row 3, the value is "Code3", cut to MaxLength when the
    ''' column sets one. Other types fall through to GetHeadingSeededValue.
    ''' </summary>
    Protected Overridable Sub AddRowUsingHeader(t As FENSALIXDataTable, rownumber As Integer)
        FENSALIXCheck.CheckNotNothing(t, "t")
        Dim newrow As DataRow
        Dim col As FENSALIXDataColumn
        newrow = t.NewRow()
        For Each col In t.Columns
            ' Uses GetTypeForValue rather than col.DataType, so a column whose metadata says
            ' Boolean is not treated as a string here.
            If GetTypeForValue(col) Is FENSALIXTypeLibrary.StringType Then
                Dim str As String = String.Format("{0}{1}", col.ColumnName, rownumber)
                ' A MaxLength of zero or less is taken as no limit, and the text is left whole.
                If col.MaxLength > 0 Then
                    str = FENSALIXStringLibrary.TruncateText(col.MaxLength, str, False)
                End If
                newrow.Item(col) = str
            Else
                newrow.Item(col) = GetHeadingSeededValue(col, rownumber)
            End If

        Next
        t.Rows.Add(newrow)
    End Sub

    ''' <summary>
    ''' Turns the row number into a value of the column's type. Dates ignore the row number and take
    ''' the current time, so every row gets the same date.
    ''' </summary>
    Protected Overridable Function GetHeadingSeededValue(col As FENSALIXDataColumn, HeadingSeedValue As Integer) As Object
        Dim RetVal As Object
        Dim Type As Type = GetTypeForValue(col)

        If Type Is GetType(String) Then
            RetVal = CStr(HeadingSeedValue)
        ElseIf Type Is GetType(Date) Then
            RetVal = FENSALIXDateTimeLibrary.Now
        ElseIf Type Is GetType(Guid) Then
            ' Pads the number to 12 digits for the last group of the Guid. Row 7, for example,
            ' becomes 00000000-0000-0000-0000-000000000007.
            RetVal = New Guid(String.Format("00000000-0000-0000-0000-{0:000000000000}", HeadingSeedValue))
        Else
            ' Any other type is converted from the row number, so numeric columns simply hold 1,
            ' 2, 3 and so on.
            RetVal = FENSALIXDataTypeConverter.Convert(HeadingSeedValue, Type)
        End If
        Return RetVal
    End Function

    Protected Function GetRandomString(RandomNumberGenerator As System.Random) As String
        Return GetRandomString(RandomNumberGenerator, Nothing)
    End Function
    ''' <summary>
    ''' With a column name, the result is that name followed by a digit from 1 to 4, for example
    ''' "Caption2". Without one, a whole sentence is picked from the case list.
    ''' </summary>
    Protected Overridable Function GetRandomString(RandomNumberGenerator As System.Random, ColumnName As String) As String
        Dim Value As String
        ' Len treats Nothing as length 0, so the one-argument overload lands in the sentence
        ' branch.
        If Len(ColumnName) > 0 Then
            Value = String.Format("{0}{1}", ColumnName, RandomNumberGenerator.Next(1, 5))
            Return Value
        End If
        Select Case RandomNumberGenerator.Next(1, 5)
            Case 1
                Value = "The quick brown fox jumps over the lazy dog"
            Case 2
                Value = "The five boxing wizards jump quickly"
            Case 3
                Value = "How quickly daft jumping zebras vex"
            Case 4
                Value = "Quick zephyrs blow vexing daft Jim"
            Case 5
                Value = "Amazingly few discotheques provide jukeboxes"
            Case Else
                Value = "Quick zephyrs blow vexing daft Jim"
        End Select
        Return Value
    End Function

    ''' <summary>
    ''' Gives two routes to a person name: the column name has "name" plus a person word, or the
    ''' column is exactly "name" or "fullname" and the table name holds a person word. So
    ''' "studentname" is true, "name" in a "staffdetails" table is true, and "productname" is false.
    ''' </summary>
    Protected Overridable Function GetIsPersonName(ColumnName As String, TableName As String) As Boolean
        'if column name contains name and a person type (which is a list of generic words for people)
        'then it is a person name
        If ColumnName.Contains("name") AndAlso ContainsPersonTypeString(ColumnName) Then
            Return True
        End If

        If (ColumnName = "name" OrElse ColumnName = "fullname") AndAlso ContainsPersonTypeString(TableName) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Words searched for as substrings of column and table names. A match anywhere counts, so
    ''' "customerid" contains "customer".
    ''' </summary>
    Dim m_strPersonTypes() As String = {"staff", "lecturer", "student", "learner", "person", "employee", "contact", "organisation", "customer", "client"}
    Private Function ContainsPersonTypeString(Value As String) As Boolean

        For Each strPersonType As String In m_strPersonTypes
            If Value.Contains(strPersonType) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Report column metadata is used ahead of data source metadata, and the result is Nothing when
    ''' the column has neither.
    ''' </summary>
    Protected Overridable Function GetColumnInfoForValue(col As FENSALIXDataColumn) As ICCCAvailableColumn
        Dim RetVal As ICCCAvailableColumn = Nothing
        RetVal = col.ReportColumnInfo
        If RetVal Is Nothing Then
            RetVal = col.DataSourceColumnInfo
        End If
        Return RetVal
    End Function
    ''' <summary>
    ''' Keeps the column's own DataType unless the metadata's CodeDataType maps to Boolean. Only
    ''' that case switches the type, so such columns get True or False values.
    ''' </summary>
    Protected Overridable Function GetTypeForValue(col As FENSALIXDataColumn) As Type
        Dim RetVal As Type = col.DataType
        Dim ColInfo As ICCCAvailableColumn = GetColumnInfoForValue(col)
        If ColInfo IsNot Nothing AndAlso Len(ColInfo.CodeDataType) > 0 Then
            Dim ReportType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(ColInfo.CodeDataType)
            If ReportType Is FENSALIXTypeLibrary.BooleanType Then
                RetVal = ReportType
            End If
        End If
        Return RetVal
    End Function


    ''' <summary>
    ''' Handles one column: it fills in a missing name or type from ColInfo, then branches on the
    ''' type. For strings, the first matching keyword in the ElseIf chain wins.
    ''' </summary>
    Protected Overridable Function GetRandomValueCore(ColInfo As ICCCAvailableColumn, ColumnName As String, Type As Type, Optional col As FENSALIXDataColumn = Nothing) As Object
        Dim value As Object
        ' The name is filled in only when the caller gave none, using the same lowercase, no-space
        ' form as the Shared GetRandomValue.
        If ColInfo IsNot Nothing AndAlso Len(ColumnName) = 0 Then
            ColumnName = ColInfo.ColumnName.ToLower.Replace(" ", "")
        End If
        ' A Type passed in by the caller always wins. CodeDataType is read only when Type is
        ' Nothing, and if nothing sets it, the result is Nothing.
        If Type Is Nothing AndAlso ColInfo IsNot Nothing AndAlso Len(ColInfo.CodeDataType) > 0 Then
            Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(ColInfo.CodeDataType)
        End If

        If Type Is GetType(String) Then
            ' Table name is only known when the metadata is a data source column row. Otherwise it
            ' stays empty, and only the column-name rule in GetIsPersonName can match.
            Dim TableName As String = ""
            Dim DSColInfo As FENSALIX_DataSource_ColumnRow = TryCast(ColInfo, FENSALIX_DataSource_ColumnRow)
            If DSColInfo IsNot Nothing Then
                TableName = DSColInfo.DataSourceName
            End If

            ' Drawn for every string value, even when neither a name nor a sex is produced. This
            ' keeps the order of later draws the same whatever the column is.
            Dim BlnIsMale As Boolean
            If Random.Next(0, 2) = 0 Then
                BlnIsMale = True
            Else
                BlnIsMale = False
            End If
            ' Checked before the address and code keywords, so a name such as "studentcode" does
            ' not reach the code branch.
            If GetIsPersonName(ColumnName, TableName) Then
                If ColumnName.Contains("surname") Then
                    value = GetSurname(Random)
                ElseIf ColumnName.Contains("forename") OrElse ColumnName.Contains("firstname") OrElse ColumnName.Contains("middlename") Then
                    If BlnIsMale Then
                        value = GetForenameM(Random)
                    Else
                        value = GetForenameF(Random)
                    End If
                Else
                    value = GetName(Random, BlnIsMale)
                End If
            ElseIf ColumnName.Contains("address1") OrElse ColumnName.Contains("addressline1")
                value = GetAddress1(Random)
            ElseIf ColumnName.Contains("address2") OrElse ColumnName.Contains("addressline2")
                value = GetAddress2(Random)
            ElseIf ColumnName.Contains("address3") OrElse ColumnName.Contains("addressline3")
                value = GetAddress3(Random)
            ElseIf ColumnName.Contains("address4") OrElse ColumnName.Contains("addressline4")
                value = GetAddress4(Random)
            ElseIf ColumnName.Contains("address5") OrElse ColumnName.Contains("addressline5") OrElse ColumnName.Contains("county")
                value = GetAddress5(Random)
            ElseIf ColumnName.Contains("postcode")
                value = GetPostCode(Random)
            ElseIf ColumnName.Contains("sex") OrElse ColumnName.Contains("gender")
                If BlnIsMale Then
                    value = "M"
                Else
                    value = "F"
                End If
            ElseIf ColumnName.Contains("code")
                value = GetCode(Random)
            ElseIf ColumnName.Contains("phone")
                value = GetPhone(Random)
            ElseIf ColumnName.Contains("fax")
                value = GetPhone(Random)
            ElseIf ColumnName.Contains("size") OrElse ColumnName.Contains("weight")
                value = Random.Next(0, 1000)
            ElseIf ColumnName.Contains("height")
                ' Feet are drawn from 3 to 5 and inches from 0 to 10, for example "4ft 7in".
                value = Random.Next(3, 6) & "ft " & Random.Next(0, 11) & "in"
            ElseIf ColumnName.Contains("mobile")
                value = GetMobile(Random)
            ElseIf ColumnName.Contains("email")
                value = GetEmailCore(Random, True)
            Else
                ' Without metadata there is no caption, so a short code is used. With metadata,
                ' the caption plus a digit is used, and for a short limit of 10 or fewer
                ' characters a code is used instead.
                If ColInfo Is Nothing Then
                    value = GetCode(Random)
                Else
                    value = GetRandomString(Random, ColInfo.Caption)
                    ' A missing MaxTextLength means no limit from the metadata. The col.MaxLength
                    ' check below can still cut the text.
                    If ColInfo.MaxTextLength IsNot Nothing Then
                        If ColInfo.MaxTextLength.Value <= 10 Then
                            value = GetCode(Random)
                        Else
                            If Len(value) > ColInfo.MaxTextLength Then
                                value = value.ToString.Substring(0, ColInfo.MaxTextLength.Value)
                            End If
                        End If
                    End If
                End If
            End If

            ' Every string result passes through here. A positive MaxTextLength wins; otherwise a
            ' positive col.MaxLength applies; with neither, the text is left as is.
            If ColInfo IsNot Nothing AndAlso ColInfo.MaxTextLength IsNot Nothing AndAlso ColInfo.MaxTextLength.Value > 0 Then
                value = FENSALIXStringLibrary.TruncateText(ColInfo.MaxTextLength.Value, CStr(value), False)
            ElseIf col IsNot Nothing AndAlso col.MaxLength > 0 Then
                value = FENSALIXStringLibrary.TruncateText(col.MaxLength, CStr(value), False)
            End If

        ElseIf Type Is GetType(Date) Then
            ' Starts from the current time and shapes it by the column's DateTimeOptions.
            ' Unspecified options use the default case.
            Dim tvalue As Date = FENSALIXDateTimeLibrary.Now
            Dim dtoptions As DateTimeOptions = DateTimeOptions.Unspecified
            If ColInfo IsNot Nothing Then
                If ColInfo.DateTimeOptions IsNot Nothing Then
                    dtoptions = ColInfo.DateTimeOptions.Value
                End If
            End If
            Select Case dtoptions
                Case DateTimeOptions.DateOnly
                    tvalue = New Date(tvalue.Year, tvalue.Month, tvalue.Day, 0, 0, 0)
                Case DateTimeOptions.TimeOnly
                    ' Time-only values keep the time of day on FENSALIXDateTimeLibrary.ZeroDate,
                    ' so the date part is the same in every row.
                    tvalue = FENSALIXDateTimeLibrary.ZeroDate.Add(FENSALIXDateTimeLibrary.Now.TimeOfDay)
                Case Else
                    ' Seconds are dropped, so 14:37:52 becomes 14:37:00.
                    tvalue = New Date(tvalue.Year, tvalue.Month, tvalue.Day, tvalue.Hour, tvalue.Minute, 0)
            End Select
            value = tvalue
        ElseIf Type Is GetType(Integer) OrElse Type Is GetType(Short) OrElse Type Is GetType(Long) Then
            ' The column name is lowercased again here, so the percent test also works when the
            ' caller passed a name that is not normalised.
            If ColumnName.ToLower.Contains("%") OrElse ColumnName.ToLower.Contains("percent") Then
                value = Random.Next(1, 100)
            Else
                ' Integers range from 1 to 3275, since Next excludes the upper bound. This keeps
                ' them within Short range for all three types.
                value = Random.Next(1, 3276)
            End If
        ElseIf Type Is GetType(Byte)
            If ColumnName.ToLower.Contains("%") OrElse ColumnName.ToLower.Contains("percent") Then
                value = Random.Next(1, 100)
            Else
                value = Random.Next(1, 25)
            End If
        ElseIf Type Is GetType(Boolean) Then
            value = Random.Next(0, 2) <> 0
        ElseIf Type Is GetType(Decimal)
            ' A whole number from 1 to 99,999 divided by 100 gives a two-place amount from 0.01 to
            ' 999.99. For example, 12345 gives 123.45.
            value = New Decimal(Random.Next(1, 100000) / 100)
        ElseIf Type Is GetType(Guid) Then
            value = Guid.NewGuid
        ElseIf Type Is GetType(Single) OrElse Type Is GetType(Double) Then
            ' NextDouble gives a value from 0 up to, but not including, 1, and the same branch
            ' serves Single columns.
            value = Random.NextDouble
        ElseIf Type Is GetType(TimeSpan) Then
            ' Next returns at most Int32.MaxValue ticks, so the span is at most about 214.7
            ' seconds.
            value = New TimeSpan(CLng(Random.Next))
        Else
            ' Types not listed above get Nothing.
            value = Nothing
        End If
        Return value
    End Function
    Protected Function GetSurname(RandomNumberGenerator As System.Random) As String
        Return GetSurname(RandomNumberGenerator, False)
    End Function
    ''' <summary>
    ''' IsForEmail returns a "First.Last" form for use in a mail address, and otherwise just the
    ''' surname. The draw runs from 1 to 35.
    ''' </summary>
    Protected Overridable Function GetSurname(RandomNumberGenerator As System.Random, IsForEmail As Boolean) As String
        Select Case RandomNumberGenerator.Next(1, 36)
            Case 1
                If IsForEmail Then
                    Return "Owen.Ashdown"
                End If
                Return "Ashdown"
            Case 2
                If IsForEmail Then
                    Return "Ravi.Brook"
                End If
                Return "Brook"
            Case 3
                If IsForEmail Then
                    Return "Doreen.Carver"
                End If
                Return "Carver"
            Case 4
                If IsForEmail Then
                    Return "Gavin.Dunmore"
                End If
                Return "Dunmore"
            Case 5
                If IsForEmail Then
                    Return "Nathan.Elford"
                End If
                Return "Elford"
            Case 6
                If IsForEmail Then
                    Return "Jun.Fenwick"
                End If
                Return "Fenwick"
            Case 7
                If IsForEmail Then
                    Return "Dean.Garside"
                End If
                Return "Garside"
            Case 8
                If IsForEmail Then
                    Return "Graham.Halden"
                End If
                Return "Halden"
            Case 9
                If IsForEmail Then
                    Return "Rory.Ingram"
                End If
                Return "Ingram"
            Case 10
                If IsForEmail Then
                    Return "Trevor.Jarrow"
                End If
                Return "Jarrow"
            Case 11
                If IsForEmail Then
                    Return "Keith.Kettering"
                End If
                Return "Kettering"
            Case 12
                If IsForEmail Then
                    Return "Barry.Lindley"
                End If
                Return "Lindley"
            Case 13
                If IsForEmail Then
                    Return "Glyn.Ingram"
                End If
                Return "Morland"
            Case 14
                If IsForEmail Then
                    Return "Roger.Morland"
                End If
                Return "Morland"
            Case 15
                If IsForEmail Then
                    Return "Shirley.Norbury"
                End If
                Return "Norbury"
            Case 16
                If IsForEmail Then
                    Return "Tina.Morland"
                End If
                Return "Morland"
            Case 17
                If IsForEmail Then
                    Return "Lewis.Oldfield"
                End If
                Return "Oldfield"
            Case 18
                If IsForEmail Then
                    Return "Jed.Pemberton"
                End If
                Return "Pemberton"
            Case 19
                If IsForEmail Then
                    Return "Len.Quayle"
                End If
                Return "Quayle"
            Case 20
                If IsForEmail Then
                    Return "Stuart.Radley"
                End If
                Return "Radley"
            Case 21
                If IsForEmail Then
                    Return "Craig.Stanway"
                End If
                Return "Stanway"
            Case 22
                If IsForEmail Then
                    Return "Felix.Thornbury"
                End If
                Return "Thornbury"
            Case 23
                If IsForEmail Then
                    Return "Irena.Upfield"
                End If
                Return "Upfield"
            Case 24
                If IsForEmail Then
                    Return "Declan.Vance"
                End If
                Return "Vance"
            Case 25
                If IsForEmail Then
                    Return "Rory.Whitlow"
                End If
                Return "Whitlow"
            Case 26
                If IsForEmail Then
                    Return "Duncan.Yardley"
                End If
                Return "Yardley"
            Case 27
                If IsForEmail Then
                    Return "Vincent.Ashcombe"
                End If
                Return "Ashcombe"
            Case 28
                If IsForEmail Then
                    Return "Lorna.Bramley"
                End If
                Return "Bramley"
            Case 29
                If IsForEmail Then
                    Return "Howard.Colby"
                End If
                Return "Colby"
            Case 30
                If IsForEmail Then
                    Return "Maureen.Dalby"
                End If
                Return "Dalby"
            Case 31
                If IsForEmail Then
                    Return "Jamie.Eastwood"
                End If
                Return "Eastwood"
            Case 32
                If IsForEmail Then
                    Return "Rory.Farley"
                End If
                Return "Farley"
            Case 33
                If IsForEmail Then
                    Return "Clive.Gresham"
                End If
                Return "Gresham"
            Case 34
                If IsForEmail Then
                    Return "Nick.Hurst"
                End If
                Return "Hurst"
            Case 35
                If IsForEmail Then
                    Return "Carol.Kirkby"
                End If
                Return "Kirkby"
            Case Else
                If IsForEmail Then
                    Return "Nathan.Lowther"
                End If
                Return "Lowther"
        End Select
    End Function

    ''' <summary>
    ''' Draws 1 to 28 from the given generator and returns the matching male forename.
    ''' </summary>
    Protected Overridable Function GetForenameM(RandomNumberGenerator As System.Random) As String
        Select Case RandomNumberGenerator.Next(1, 29)
            Case 1
                Return "Andy"
            Case 2
                Return "Rick"
            Case 3
                Return "Ian"
            Case 4
                Return "Mike"
            Case 5
                Return "Ben"
            Case 6
                Return "Feng"
            Case 7
                Return "Max"
            Case 8
                Return "Laurence"
            Case 9
                Return "Colin"
            Case 10
                Return "Dave"
            Case 11
                Return "Simon"
            Case 12
                Return "Asif"
            Case 13
                Return "Edward"
            Case 14
                Return "George"
            Case 15
                Return "Hugo"
            Case 16
                Return "Ali"
            Case 17
                Return "Stephen"
            Case 18
                Return "Peter"
            Case 19
                Return "Matt"
            Case 20
                Return "Anthony"
            Case 21
                Return "Karl"
            Case 22
                Return "Adam"
            Case 23
                Return "Chris"
            Case 24
                Return "Benjamin"
            Case 25
                Return "Charlie"
            Case 26
                Return "Fred"
            Case 27
                Return "Alex"
            Case 28
                Return "James"
            Case Else
                Return "Thomas"
        End Select
    End Function
    ''' <summary>
    ''' Returns a short fixed text chosen by a draw from 1 to 4. It serves code columns and string
    ''' columns with no metadata or a limit of 10 or fewer.
    ''' </summary>
    Protected Overridable Function GetCode(RandomNumberGenerator As System.Random) As String
        Select Case RandomNumberGenerator.Next(1, 5)
            Case 1
                Return "Abcde"
            Case 2
                Return "Fghij"
            Case 3
                Return "Klmno"
            Case 4
                Return "Pqrst"
            Case Else
                Return "Uvwxyz"
        End Select
    End Function

    ''' <summary>
    ''' Draws 1 to 8 and returns the matching fixed eleven-digit landline. It serves both phone and
    ''' fax columns.
    ''' </summary>
    Protected Overridable Function GetPhone(RandomNumberGenerator As System.Random) As String
        Select Case RandomNumberGenerator.Next(1, 9)
            Case 1
                Return "01632960101"
            Case 2
                Return "01632960102"
            Case 3
                Return "01632960103"
            Case 4
                Return "01632960104"
            Case 5
                Return "01632960105"
            Case 6
                Return "01632960106"
            Case 7
                Return "01632960107"
            Case 8
                Return "01632960108"
            Case Else
                Return "01632960102"
        End Select
    End Function
    Protected Overridable Function GetMobile(RandomNumberGenerator As System.Random) As String

        ' Same scheme as GetPhone, drawing 1 to 8 and returning a fixed mobile number.
        Select Case RandomNumberGenerator.Next(1, 9)
            Case 1
                Return "07700900101"
            Case 2
                Return "07700900102"
            Case 3
                Return "07700900103"
            Case 4
                Return "07700900104"
            Case 5
                Return "07700900105"
            Case 6
                Return "07700900106"
            Case 7
                Return "07700900107"
            Case 8
                Return "07700900108"
            Case Else
                Return "07700900102"
        End Select
    End Function
    Protected Overridable Function GetEmail(RandomNumberGenerator As System.Random) As String
        Return GetEmailCore(RandomNumberGenerator, False)
    End Function
    ''' <summary>
    ''' With UseCalmelix, the local part is the "First.Last" surname form at staffmail.example.
    ''' Otherwise, a coin flip picks a male or female forename at mailbox.example.
    ''' GetRandomValueCore always passes True.
    ''' </summary>
    Protected Overridable Function GetEmailCore(RandomNumberGenerator As System.Random, UseCalmelix As Boolean) As String
        If UseCalmelix Then
            Return GetSurname(RandomNumberGenerator, True) & "@staffmail.example"
        Else
            If RandomNumberGenerator.Next(0, 2) = 0 Then
                Return GetForenameM(RandomNumberGenerator) & "@mailbox.example"
            Else
                Return GetForenameF(RandomNumberGenerator) & "@mailbox.example"
            End If
        End If
    End Function
    ''' <summary>
    ''' Draws the forename and then the surname from the same generator, so each full name takes at
    ''' least two draws.
    ''' </summary>
    Protected Overridable Function GetName(RandomNumberGenerator As System.Random, IsMale As Boolean) As String
        If IsMale Then
            Return GetForenameM(RandomNumberGenerator) & " " & GetSurname(RandomNumberGenerator)
        Else
            Return GetForenameF(RandomNumberGenerator) & " " & GetSurname(RandomNumberGenerator)
        End If
    End Function
    ''' <summary>
    ''' Draws 1 to 25 from the given generator and returns the matching female forename.
    ''' </summary>
    Protected Overridable Function GetForenameF(RandomNumberGenerator As System.Random) As String
        Select Case RandomNumberGenerator.Next(1, 26)
            Case 1
                Return "Janet"
            Case 2
                Return "Michelle"
            Case 3
                Return "June"
            Case 4
                Return "Cath"
            Case 5
                Return "Linda"
            Case 6
                Return "Martha"
            Case 7
                Return "Gill"
            Case 8
                Return "Marta"
            Case 9
                Return "Helen"
            Case 10
                Return "Lian"
            Case 11
                Return "Keri"
            Case 12
                Return "Lucy"
            Case 13
                Return "Joanne"
            Case 14
                Return "Sarah"
            Case 15
                Return "Emma"
            Case 16
                Return "Vanessa"
            Case 17
                Return "Fran"
            Case 18
                Return "Mary"
            Case 19
                Return "Bev"
            Case 20
                Return "Phoebe"
            Case 21
                Return "Jenny"
            Case 22
                Return "Sophie"
            Case 23
                Return "Katie"
            Case 24
                Return "Claire"
            Case 25
                Return "Emily"
            Case Else
                Return "Heather"
        End Select
    End Function
    ''' <summary>
    ''' Draws a street type from 1 to 5, then a house number from 1 to 99, giving, for example, "42
    ''' Old Lane".
    ''' </summary>
    Protected Overridable Function GetAddress1(RandomNumberGenerator As System.Random) As String
        Select Case RandomNumberGenerator.Next(1, 6)
            Case 1
                ' The middle word comes from the shared Random property, not from
                ' RandomNumberGenerator, so this also moves the shared sequence forward.
                Return String.Format("{0} {1} Road", RandomNumberGenerator.Next(1, 100).ToString, GetAddress(Random))
            Case 2
                Return String.Format("{0} {1} Avenue", RandomNumberGenerator.Next(1, 100).ToString, GetAddress(Random))
            Case 3
                Return String.Format("{0} {1} Place", RandomNumberGenerator.Next(1, 100).ToString, GetAddress(Random))
            Case 4
                Return String.Format("{0} {1} Court", RandomNumberGenerator.Next(1, 100).ToString, GetAddress(Random))
            Case 5
                Return String.Format("{0} {1} Lane", RandomNumberGenerator.Next(1, 100).ToString, GetAddress(Random))
            Case Else
                Return String.Format("{0} {1} Street", RandomNumberGenerator.Next(1, 100).ToString, GetAddress(Random))
        End Select
    End Function
    ''' <summary>
    ''' This and the next three address lines ignore their parameter. Each adds a fixed suffix to a
    ''' word drawn from the shared Random, such as "Newbridge" or "Lowshire".
    ''' </summary>
    Protected Overridable Function GetAddress2(RandomNumberGenerator As System.Random) As String
        Return GetAddress(Random) & "bridge"
    End Function
    Protected Overridable Function GetAddress3(RandomNumberGenerator As System.Random) As String
        Return GetAddress(Random) & "town"
    End Function
    Protected Overridable Function GetAddress4(RandomNumberGenerator As System.Random) As String
        Return GetAddress(Random) & "city"
    End Function
    Protected Overridable Function GetAddress5(RandomNumberGenerator As System.Random) As String
        Return GetAddress(Random) & "shire"
    End Function
    ''' <summary>
    ''' Draws 1 to 23 from the given generator and returns the matching word, which the address
    ''' methods build on.
    ''' </summary>
    Protected Overridable Function GetAddress(RandomNumberGenerator As System.Random) As String
        Select Case RandomNumberGenerator.Next(1, 24)
            Case 1
                Return "Big"
            Case 2
                Return "Little"
            Case 3
                Return "New"
            Case 4
                Return "Old"
            Case 5
                Return "Large"
            Case 6
                Return "Small"
            Case 7
                Return "Up"
            Case 8
                Return "Down"
            Case 9
                Return "In"
            Case 10
                Return "Out"
            Case 11
                Return "Round"
            Case 12
                Return "Square"
            Case 13
                Return "Long"
            Case 14
                Return "Short"
            Case 15
                Return "High"
            Case 16
                Return "Low"
            Case 17
                Return "Main"
            Case 18
                Return "Rough"
            Case 19
                Return "Smooth"
            Case 20
                Return "Shiny"
            Case 21
                Return "Dull"
            Case 22
                Return "Bright"
            Case 23
                Return "Dark"
            Case Else
                Return "Other"
        End Select
    End Function
    ''' <summary>
    ''' Draws the outward part from 1 to 9, then a digit from 1 to 8 for the inward part, giving,
    ''' for example, "Y03 5CD".
    ''' </summary>
    Protected Overridable Function GetPostCode(RandomNumberGenerator As System.Random) As String
        Select Case RandomNumberGenerator.Next(1, 10)
            Case 1
                Return "Q01 " & RandomNumberGenerator.Next(1, 9).ToString & "AB"
            Case 2
                Return "X02 " & RandomNumberGenerator.Next(1, 9).ToString & "BC"
            Case 3
                Return "Y03 " & RandomNumberGenerator.Next(1, 9).ToString & "CD"
            Case 4
                Return "Z04 " & RandomNumberGenerator.Next(1, 9).ToString & "DE"
            Case 5
                Return "Q05 " & RandomNumberGenerator.Next(1, 9).ToString & "EF"
            Case 6
                Return "X06 " & RandomNumberGenerator.Next(1, 9).ToString & "FG"
            Case 7
                Return "Y07 " & RandomNumberGenerator.Next(1, 9).ToString & "GH"
            Case 8
                Return "Z08 " & RandomNumberGenerator.Next(1, 9).ToString & "HI"
            Case 9
                Return "Q09 " & RandomNumberGenerator.Next(1, 9).ToString & "IJ"
            Case Else
                Return "Z99 " & RandomNumberGenerator.Next(1, 9).ToString & "JK"
        End Select
    End Function
End Class
