' Converts SQL Server T-SQL script text into MySQL through a chain of text substitutions; it does
' not parse the SQL. ConvertSQLServerIntoMySQL is the entry point. It strips table hints and most
' comment lines, then picks one branch by looking for keywords such as CREATE TABLE, ALTER TABLE,
' CREATE INDEX or DROP VIEW in a comment-free, upper-cased copy. Most branches go through
' FixSQLServerToMySQL for the rewrites every kind of script shares, then through the line-based
' passes ReplaceCertainLines, FixCertainExpressions and ReplaceTop. The replacement tables are
' Protected fields applied row by row, so both row order and the order of the helper calls decide
' the output. FENSALIXFeatures.UseMultiTenantID decides whether TenantID columns and key parts are
' added.
Imports System.Text

''' <summary>
''' The tables are Protected and the methods Overridable, so a subclass can change either. An
''' instance keeps no state between calls beyond these tables, which no method modifies.
''' </summary>
Public Class FENSALIXChangeSQLServerIntoMySQL
    ''' <summary>
    ''' Maps datepart abbreviations to the MySQL interval unit for each. FixSQLServerToMySQL matches
    ''' them as prefixes after "DATEDIFF(", so a longer abbreviation must come before a shorter one
    ''' it starts with: DD before D, and MM and MI before M. Otherwise "DATEDIFF(MM" would become
    ''' "TIMESTAMPDIFF(MONTHM". FixCertainExpressions compares whole words, so order does not matter
    ''' there.
    ''' </summary>
    Protected DateTimeReplaces As String(,) = {{"DD", "DAY"}, {"D", "DAY"}, {"MM", "MONTH"}, {"MI", "MINUTE"}, {"M", "MONTH"}, {"WK", "WEEK"}, {"MS", "FRAC_SECOND"}, {"SS", "SECOND"}, {"S", "SECOND"}, {"HH", "HOUR"}}

    ''' <summary>
    ''' Replaced with a space rather than removed, so the words on either side stay apart. SQL Server's
    ''' COLLATE Database_Default (the database's own collation) is what MySQL does with no COLLATE.
    ''' </summary>
    Protected strStringsToReplaceForAll As String(,) = {{"WITH NOCHECK ", " "}, {"WITH CHECK ", " "}, {"WITH ( NOLOCK )", " "}, {"WITH (NOLOCK)", " "}, {" COLLATE Database_Default", " "}}

    ''' <summary>
    ''' FixCreateTable applies this table while brackets are still present, which is why bracketed
    ''' and bare spellings are listed separately: "nvarchar(max)" is not a substring of
    ''' "[nvarchar](max)". The (max) entries have to run before ReplaceTypeToTextBasedOnSize, which
    ''' reads every size through CInt and cannot read "max".
    ''' </summary>
    Protected strStringsToReplaceFor_CREATE_TABLE As String(,) =
        {{"smalldatetime", "datetime"}, {"IDENTITY(1,1)", "AUTO_INCREMENT"}, {"IDENTITY(1, 1)", "AUTO_INCREMENT"}, {"ROWGUIDCOL", ""},
        {"[nvarchar](max)", "text"}, {"nvarchar(max)", "text"}, {"[varchar](max)", "text"}, {"varchar(max)", "text"},
        {"[text]", "text"}, {"[ntext]", "text"}, {"[varbinary](max)", "blob"}, {"varbinary(max)", "blob"}, {"[image]", "blob"},
        {"[time](7)", "time"}, {"[uniqueidentifier]", "char(38)"}, {"uniqueidentifier", "char(38)"}, {"[numeric]", "numeric"},
        {"[tinyint]", "tinyint UNSIGNED"}}

    ''' <summary>
    ''' Bracketed type names whose brackets are taken off before the general bracket-to-backtick
    ''' step in FixSQLServerToMySQL. As a result "[int]" ends as int, not as the quoted identifier
    ''' `int`.
    ''' </summary>
    Protected strTypes() As String =
            {"[datetime]", "[date]", "[time]", "[timestamp]", "[tinyint]", "[smallint]", "[int]", "[bigint]", "[decimal]", "[real]", "[float]", "[bit]", "[varbinary]", "[varchar]", "[nvarchar]", "[char]", "[nchar]"}

    ''' <summary>
    ''' Line patterns for ReplaceCertainLines; the trailing * stands for any rest of the line, and a
    ''' matching line is replaced whole by the right side. INCLUDE lists are dropped, index options
    ''' and the storage clause leave only the closing parenthesis, and a GO batch separator becomes
    ''' a statement-ending semicolon.
    ''' </summary>
    Protected m_strLinesToReplace As String(,) = {
            {"INCLUDE (*", ""},
            {")WITH (PAD_INDEX = OFF*", ")"},
            {") ON [PRIMARY]*", ")"},
            {"GO", ";"}}

    ''' <summary>
    ''' FixSQLServerToMySQL fixes all the code in common between the table creation, views and stored procedures
    ''' </summary>
    ''' <param name="str"> The MS SQL that you want to convert into MySQL.</param>
    Overridable Function FixSQLServerToMySQL(str As String) As String
        ' Empty or Nothing input skips the text rewrites, but the TenantID and IDENTITY_INSERT
        ' passes below still run.
        If Len(str) > 0 Then
            ' Table hints such as WITH (NOLOCK) have no MySQL form.
            str = ReplaceStrings(str, strStringsToReplaceForAll)
            ' Removes the dbo schema prefix in its three spellings. The bracketed one has to go
            ' before brackets turn into backticks, and the backtick one only matches text that
            ' already used MySQL quoting.
            str = str.Replace("`dbo`.", "")
            str = str.Replace("[dbo].", "")
            str = str.Replace("dbo.", "")
            ' From here on identifiers are quoted with backticks, so any later pattern aimed at a
            ' quoted name has to use backticks, as the _FENSALIXTrim lines below do.
            str = str.Replace("[", "`")
            str = str.Replace("]", "`")
            ' SQL Server's "DELETE table FROM table alias JOIN ..." names the alias in MySQL, each such statement
            ' ended by ";" from the one before it.
            str = RegularExpressions.Regex.Replace(str, "(?<=([^;\s])?\s*)\bDELETE\s+(\S+)\s+FROM\s+\2\s+(?!(?:WHERE|INNER|LEFT|RIGHT|JOIN|CROSS)\b)(\w+)",
                Function(m) If(m.Groups(1).Success, ";", "") & "DELETE " & m.Groups(3).Value & " FROM " & m.Groups(2).Value & " " & m.Groups(3).Value, RegularExpressions.RegexOptions.IgnoreCase)
            ' Its "DELETE FROM table FROM ... table alias ..." likewise names the alias the table has in the FROM that follows.
            str = RegularExpressions.Regex.Replace(str, "(?<=([^;\s])?\s*)\bDELETE\s+FROM\s+(\S+)\s+FROM\s+(?=(?:(?!\bDELETE\b)[\s\S])*?\2\s+(?!(?:WHERE|INNER|LEFT|RIGHT|JOIN|CROSS|ON)\b)(\w+))",
                Function(m) If(m.Groups(1).Success, ";", "") & "DELETE " & m.Groups(3).Value & " FROM ", RegularExpressions.RegexOptions.IgnoreCase)
            ' These replacements ignore case but are otherwise literal, so they only match the
            ' exact spacing shown, for example "ISNULL(" but not "ISNULL (".
            str = FENSALIXStringLibrary.Replace(str, "GETDATE()", "CURDATE()", StringComparison.OrdinalIgnoreCase)
            ' The full word DAY is handled before the abbreviation loop. Otherwise "DATEDIFF(DAY"
            ' would miss DD but match D, giving "TIMESTAMPDIFF(DAYAY". Once rewritten, the text no
            ' longer contains "DATEDIFF(", so the loop leaves it alone.
            str = FENSALIXStringLibrary.Replace(str, "DATEDIFF(DAY", "TIMESTAMPDIFF(DAY", StringComparison.OrdinalIgnoreCase)
            ' Example: "DATEDIFF(mm, a, b)" becomes "TIMESTAMPDIFF(MONTH, a, b)"; TIMESTAMPDIFF
            ' takes start and end in the same order, so the arguments stay as they are.
            For I1 As Integer = 0 To DateTimeReplaces.GetLength(0) - 1
                Dim strDateTimeReplace As String = DateTimeReplaces(I1, 0)
                Dim strDateTimeReplaceWith As String = DateTimeReplaces(I1, 1)
                str = FENSALIXStringLibrary.Replace(str, "DATEDIFF(" & strDateTimeReplace, "TIMESTAMPDIFF(" & strDateTimeReplaceWith, StringComparison.OrdinalIgnoreCase)
            Next
            ' ISNULL(a, b) keeps its arguments as COALESCE(a, b), and LTRIM and RTRIM both become
            ' the two-sided TRIM.
            str = FENSALIXStringLibrary.Replace(str, "ISNULL(", "COALESCE(", StringComparison.OrdinalIgnoreCase)
            str = FENSALIXStringLibrary.Replace(str, "LTRIM(", "TRIM(", StringComparison.OrdinalIgnoreCase)
            str = FENSALIXStringLibrary.Replace(str, "RTRIM(", "TRIM(", StringComparison.OrdinalIgnoreCase)
            str = FENSALIXStringLibrary.Replace(str, "LEN(", "LENGTH(", StringComparison.OrdinalIgnoreCase)
            ' By default MySQL does not read an aggregate name followed by a space as a function
            ' call, so the space before the parenthesis is removed.
            str = FENSALIXStringLibrary.Replace(str, "MAX (", "MAX(", StringComparison.OrdinalIgnoreCase)
            str = FENSALIXStringLibrary.Replace(str, "MIN (", "MIN(", StringComparison.OrdinalIgnoreCase)
            str = FENSALIXStringLibrary.Replace(str, "SUM (", "SUM(", StringComparison.OrdinalIgnoreCase)
            str = FENSALIXStringLibrary.Replace(str, "[_FENSALIXTrim]", "Trim", StringComparison.OrdinalIgnoreCase)
            ' "[_FENSALIXTrim]" has already become "`_FENSALIXTrim`" above. This must run before
            ' the bare form, or the backticks would be left around "Trim".
            str = FENSALIXStringLibrary.Replace(str, "`_FENSALIXTrim`", "Trim", StringComparison.OrdinalIgnoreCase)
            str = FENSALIXStringLibrary.Replace(str, "_FENSALIXTrim", "Trim", StringComparison.OrdinalIgnoreCase)

            ' Both markers have to appear somewhere in the text. The text is trimmed first so that
            ' markers at its very start and end sit at its edges for EnsureStringIsNotEnclosed;
            ' the second call covers the same pair inside one more set of parentheses.
            If str.IndexOf("CAST(", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso str.IndexOf("AS BIT)", StringComparison.OrdinalIgnoreCase) >= 0 Then
                str = str.Trim
                str = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(str, "CAST(", "AS BIT)")
                str = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(str, "(CAST(", "AS BIT))")
            End If
            ' Turns TOP n into LIMIT n here. Several branches call ReplaceTop again after GO lines
            ' have become ";", which gives it the statement boundaries it splits on.
            str = ReplaceTop(str)
        End If

        ' Runs even for empty input. The feature flag decides which of the two library passes
        ' handles the TenantID comment lines that RemoveCommentedOutLines kept.
        If Not FENSALIXFeatures.UseMultiTenantID Then
            str = FENSALIXDatabaseSciptLibrary.RemoveTenantIDLines(str)
        Else
            str = FENSALIXDatabaseSciptLibrary.UncommentTenantIDLines(str)
        End If
        ' SET IDENTITY_INSERT has no MySQL counterpart. Those lines are blanked rather than
        ' deleted, so the line count stays the same.
        str = RemoveIdentityInsertLines(str)

        Return str
    End Function

    ''' <summary>
    ''' Moves each TOP n into a LIMIT n clause. The text is split on ";", and each piece is
    ''' rewritten until it no longer contains "SELECT TOP"; the pieces are then joined with ";"
    ''' again. The row count is the space-separated word right after TOP, so the code expects the
    ''' form "TOP n" with single spaces.
    ''' </summary>
    Overridable Function ReplaceTop(TopStr As String) As String
        ' TopChk keeps the While running for the current piece. It is set back to True after each
        ' piece when there is more than one.
        Dim TopChk As Boolean = True
        Dim TopStrArr() As String = TopStr.Split(";"c)
        TopStr = String.Empty
        For Each singlestr As String In TopStrArr
            While TopChk
                Dim strTopSingle As String
                ' A subquery is checked first because its LIMIT belongs inside its own
                ' parentheses, not at the end of the statement.
                If singlestr.ToUpper.Contains("(SELECT TOP") Then
                    Dim _StartPos As Integer = singlestr.ToUpper.Substring(0).IndexOf("(SELECT TOP")
                    Dim _SubStr As String = singlestr.Substring(_StartPos, singlestr.Length - _StartPos)
                    Dim SubStrArr() As String = _SubStr.Split(" "c).ToArray

                    Dim SpaceCount As Integer = 0
                    Dim TopValue As String = String.Empty
                    ' Finds the word TOP and takes the next word as the count: "TOP 5" gives
                    ' TopValue "5".
                    For Each str As String In SubStrArr
                        If String.Equals(str, "TOP", StringComparison.OrdinalIgnoreCase) Then
                            TopValue = SubStrArr(SpaceCount + 1)
                            Exit For
                        End If
                        SpaceCount = SpaceCount + 1
                    Next

                    Dim FromStr As Boolean = False
                    Dim FromString As String = String.Empty
                    Dim FromCount As Integer = 0
                    ' Walks from one ")" to the next until the text from "(SELECT TOP" up to that
                    ' parenthesis contains FROM. This skips a ")" inside the select list, such as
                    ' the one in "COUNT(*)".
                    While FromStr = False
                        FromCount = _SubStr.IndexOf(")", FromCount)
                        FromString = _SubStr.Substring(0, FromCount + 1)
                        If FromString.ToUpper.Contains("FROM") Then
                            FromStr = True
                        Else
                            FromCount = FromCount + 1
                        End If
                    End While
                    ' FromCount is the index of that parenthesis, so LIMIT goes just inside it.
                    ' Example: "(SELECT TOP 1 Id FROM t)" becomes "(SELECT TOP 1 Id FROM t LIMIT
                    ' 1)" and, after the next line, "(SELECT  Id FROM t LIMIT 1)".
                    strTopSingle = FromString.Insert(FromCount, " LIMIT " + TopValue)
                    strTopSingle = FENSALIXStringLibrary.Replace(strTopSingle, "TOP " + TopValue, "", System.StringComparison.OrdinalIgnoreCase)

                    ' Replaces every occurrence of the original subquery text in the piece with
                    ' the rewritten one.
                    singlestr = FENSALIXStringLibrary.Replace(singlestr, FromString, strTopSingle, System.StringComparison.OrdinalIgnoreCase)
                ElseIf singlestr.ToUpper.Contains("SELECT TOP") Then
                    Dim _StartPos As Integer = singlestr.ToUpper.Substring(0).IndexOf("SELECT TOP")
                    Dim _SubStr As String = singlestr.Substring(_StartPos, singlestr.Length - _StartPos)
                    Dim SubStrArr() As String = _SubStr.Split(" "c).ToArray

                    Dim SpaceCount As Integer = 0
                    Dim TopValue As String = String.Empty
                    For Each str As String In SubStrArr
                        If String.Equals(str, "TOP", StringComparison.OrdinalIgnoreCase) Then
                            TopValue = SubStrArr(SpaceCount + 1)
                            Exit For
                        End If
                        SpaceCount = SpaceCount + 1
                    Next

                    ' Without parentheses the LIMIT goes at the end of the piece. Example: "SELECT
                    ' TOP 5 * FROM t ORDER BY Id" becomes "SELECT  * FROM t ORDER BY Id LIMIT 5".
                    Dim InsertPos As Integer = _SubStr.Length
                    strTopSingle = _SubStr.Insert(InsertPos, " LIMIT " + TopValue)

                    strTopSingle = FENSALIXStringLibrary.Replace(strTopSingle, "TOP " + TopValue, "", System.StringComparison.OrdinalIgnoreCase)

                    singlestr = FENSALIXStringLibrary.Replace(singlestr, _SubStr, strTopSingle, System.StringComparison.OrdinalIgnoreCase)
                Else
                    ' No TOP is left, so the While ends for this piece.
                    TopChk = False
                End If

            End While
            ' With a single piece there is no ";" to restore, and the result is just that piece.
            If TopStrArr.Count > 1 Then
                If TopStr.Length > 0 Then
                    TopStr = TopStr + ";" + singlestr
                Else
                    TopStr = singlestr
                End If
                TopChk = True
            Else
                TopStr = singlestr
            End If
        Next
        Return TopStr
    End Function

    ''' <summary>
    ''' ConvertSQLServerInto MySQL converts SQL Server code into MySQL
    ''' </summary>
    ''' <param name="sql">The sql string to be converted</param>
    ''' <returns>The converted MySQL</returns>
    Overridable Function ConvertSQLServerIntoMySQL(sql As String, JustDoBasicChanges As Boolean) As String
        Dim strMySQL As String
        Dim str As String = sql
        Dim strMySQLCodeWithoutComments As String

        ' A DEFAULT(newid()) column default is removed before any other processing.
        If str.IndexOf("DEFAULT(newid())", StringComparison.OrdinalIgnoreCase) > 0 Then
            str = str.Replace("DEFAULT(newid())", "")
        End If

        ' Hints such as WITH (NOLOCK) are removed here and again inside FixSQLServerToMySQL,
        ' because some branches below do not call that method.
        str = ReplaceStrings(str, strStringsToReplaceForAll)

        'Remove comment out lines unless they have the tenantIDs in them
        str = RemoveCommentedOutLines(str)

        ' Branch detection reads this copy, with every comment line blanked and the text
        ' upper-cased, so a keyword that appears only in a comment does not choose a branch.
        ' TenantID comment lines survive even with RemoveAll.
        strMySQLCodeWithoutComments = RemoveCommentedOutLines(str, True).Trim.ToUpper() ' This is so existing code without comments does not explode since it is missing a few variables


        ' Branches are tested in order and the first match wins. For example, a script with SET
        ' ANSI_NULLS and CREATE TABLE takes the CREATE TABLE branch; only scripts unmatched by
        ' earlier branches that have those SET options or DELIMITER come back empty. Some tests
        ' read str, which still holds kept comment lines. The str.Contains checks for CREATE
        ' TABLE, CREATE FUNCTION and CREATE VIEW are case-sensitive.
        If JustDoBasicChanges Then
            ' Converts without classifying the script. ReplaceTop runs again after
            ' ReplaceCertainLines has turned GO lines into ";", so statements split by GO are then
            ' limited separately.
            str = FixSQLServerToMySQL(str)
            str = RemoveCommentedOutLines(str)
            str = ReplaceCrLf(str)
            str = ReplaceCertainLines(str, m_strLinesToReplace)
            str = FixCertainExpressions(str)
            str = ReplaceTop(str)
            strMySQL = str
        ElseIf strMySQLCodeWithoutComments.Contains("_FENSALIX_DBOBJECT_TABLEEXISTS(") AndAlso str.Contains("CREATE TABLE") Then
            Dim strStringsToReplaceForCreateTable As String(,) = {{"IF NOT [dbo]._FENSALIX_DBObject_TableExists*", ""}, {"IF NOT dbo._FENSALIX_DBObject_TableExists*", ""}, {"BEGIN", ""}, {"END", ""}}
            str = ReplaceCertainLines(str, strStringsToReplaceForCreateTable)
            str = FixCreateTable(str)
            strMySQL = str
        ElseIf strMySQLCodeWithoutComments.Contains("CREATE TABLE") Then
            strMySQL = FixCreateTable(str)
        ElseIf strMySQLCodeWithoutComments.Contains("ALTER TABLE") Then
            ' The common pass runs first, so names are already in backticks here and none of the
            ' bracketed entries in the CREATE TABLE table can still match.
            str = FixSQLServerToMySQL(str)
            str = ReplaceStrings(str, strStringsToReplaceFor_CREATE_TABLE)
            ' Any statement that still mentions newid() after conversion is dropped entirely.
            If str.Contains("newid()") Then
                strMySQL = ""
            Else
                ' For foreign keys, shortens the constraint name between CONSTRAINT and FOREIGN to
                ' MySQL's 64-character identifier limit. With tenants on, TenantID is added to
                ' both the local and the referenced column lists.
                If str.IndexOf("FOREIGN KEY") > 1 Then
                    str = EnsureNameIsNotTooLong(str, "CONSTRAINT", "FOREIGN")
                    If FENSALIXFeatures.UseMultiTenantID Then
                        str = AddTenantIDInForeignKey(str)
                    End If
                ElseIf str.IndexOf(" CONSTRAINT ") > 1 Then
                    ' Rewrites an added default constraint as MySQL's ALTER ... SET DEFAULT.
                    ' Example: "ALTER TABLE `t` ADD CONSTRAINT `DF_t_x` DEFAULT ((0)) FOR `x`"
                    ' gives strBeforeAdd "ALTER TABLE `t`", the value "((0))" and the column
                    ' "`x`". The result is "ALTER TABLE `t` ALTER `x` SET DEFAULT ((0))". The
                    ' substring arithmetic needs a " FOR " after DEFAULT.
                    Dim intAddLocation As Integer = str.IndexOf(" ADD ", StringComparison.OrdinalIgnoreCase)
                    Dim intDefaultLocation As Integer = str.IndexOf(" DEFAULT ", StringComparison.OrdinalIgnoreCase)
                    If intAddLocation > 0 AndAlso intDefaultLocation > intAddLocation Then
                        Dim strBeforeAdd As String = str.Substring(0, intAddLocation)
                        Dim intForLocation As Integer = str.IndexOf(" FOR ", StringComparison.OrdinalIgnoreCase)
                        intDefaultLocation = intDefaultLocation + Len(" DEFAULT ")
                        Dim strBetweenAddAndFor As String = str.Substring(intDefaultLocation, intForLocation - intDefaultLocation)
                        intForLocation = intForLocation + Len(" FOR ")
                        Dim strAfterFor As String = str.Substring(intForLocation)
                        str = strBeforeAdd & " ALTER " & strAfterFor & " SET DEFAULT " & strBetweenAddAndFor
                        ' if the statement is going to set the default to NULL then just do nothing
                        If str.ToLower().Contains("set default null") OrElse
                            str.ToLower().Contains("set default (null)") OrElse
                            str.ToLower().Contains("set default ((null))") Then
                            str = ""
                        End If
                    ElseIf str.IndexOf(" CHECK CONSTRAINT ", StringComparison.OrdinalIgnoreCase) > 1 Then
                        str = ""
                    End If
                ElseIf str.IndexOf(" DEFAULT ") > 1 Then
                    Dim intAddLocation As Integer = str.IndexOf(" ADD ", StringComparison.OrdinalIgnoreCase)
                    Dim intDefaultLocation As Integer = str.IndexOf(" DEFAULT ", StringComparison.OrdinalIgnoreCase)
                    If intAddLocation > 0 AndAlso intDefaultLocation > intAddLocation Then
                        Dim strBeforeAdd As String = str.Substring(0, intAddLocation)
                        Dim intForLocation As Integer = str.IndexOf(" FOR ", StringComparison.OrdinalIgnoreCase)
                        intDefaultLocation = intDefaultLocation + Len(" DEFAULT ")
                        Dim strBetweenAddAndFor As String = str.Substring(intDefaultLocation, intForLocation - intDefaultLocation)
                        intForLocation = intForLocation + Len(" FOR ")
                        Dim strAfterFor As String = str.Substring(intForLocation)
                        ' Columns whose name contains Is, Enabled or Allow anywhere, in any case,
                        ' are treated as flags, and a quoted '1' or '0' default becomes a number.
                        ' Example: "ALTER TABLE `t` ADD DEFAULT ('1') FOR `IsActive`" becomes
                        ' "ALTER TABLE `t` ALTER `IsActive` SET DEFAULT (1)".
                        If strAfterFor.IndexOf("Is", StringComparison.OrdinalIgnoreCase) >= 0 _
                                OrElse strAfterFor.IndexOf("Enabled", StringComparison.OrdinalIgnoreCase) >= 0 _
                                OrElse strAfterFor.IndexOf("Allow", StringComparison.OrdinalIgnoreCase) >= 0 Then
                            If strBetweenAddAndFor = "('1')" Then
                                strBetweenAddAndFor = "(1)"
                            ElseIf strBetweenAddAndFor = "('0')" Then
                                strBetweenAddAndFor = "(0)"
                            End If
                        End If
                        str = strBeforeAdd & " ALTER " & strAfterFor & " SET DEFAULT " & strBetweenAddAndFor
                        ' if the statement is going to set the default to NULL then just do nothing
                        If str.ToLower().Contains("set default null") OrElse
                            str.ToLower().Contains("set default (null)") OrElse
                            str.ToLower().Contains("set default ((null))") Then
                            str = ""
                        End If
                    ElseIf str.IndexOf(" CHECK CONSTRAINT ", StringComparison.OrdinalIgnoreCase) > 1 Then
                        str = ""
                    End If

                ElseIf str.IndexOf(" ALTER COLUMN ", StringComparison.OrdinalIgnoreCase) > 1 Then
                    ' MySQL changes a column definition with MODIFY COLUMN, not ALTER COLUMN.
                    str = FENSALIXStringLibrary.Replace(str, " ALTER COLUMN ", " MODIFY COLUMN ", StringComparison.OrdinalIgnoreCase)
                End If
                strMySQL = str
            End If
        ElseIf strMySQLCodeWithoutComments.Contains("CREATE NONCLUSTERED INDEX ") OrElse str.Trim.ToUpper().Contains("CREATE INDEX ") OrElse
            strMySQLCodeWithoutComments.Contains("CREATE UNIQUE NONCLUSTERED INDEX") OrElse str.Trim.ToUpper().Contains("CREATE UNIQUE INDEX") Then
            ' For index scripts, the line passes drop INCLUDE lists, WITH options and ON
            ' [PRIMARY]. NONCLUSTERED is then removed, as MySQL has no such keyword.
            str = FixSQLServerToMySQL(str)
            str = RemoveCommentedOutLines(str)
            str = ReplaceCrLf(str)
            str = ReplaceCertainLines(str, m_strLinesToReplace)
            If str.IndexOf("CREATE NONCLUSTERED INDEX", StringComparison.OrdinalIgnoreCase) >= 0 Then
                str = FENSALIXStringLibrary.Replace(str, "CREATE NONCLUSTERED INDEX", "CREATE INDEX", StringComparison.OrdinalIgnoreCase)
            End If
            If str.IndexOf("CREATE UNIQUE NONCLUSTERED INDEX", StringComparison.OrdinalIgnoreCase) >= 0 Then
                str = FENSALIXStringLibrary.Replace(str, "CREATE UNIQUE NONCLUSTERED INDEX", "CREATE UNIQUE INDEX", StringComparison.OrdinalIgnoreCase)
            End If
            ' Shortens the index name between "INDEX " and " ON" when it is longer than 64
            ' characters.
            str = EnsureNameIsNotTooLong(str, "INDEX", "ON")
            ' MySQL does not have an 'INCLUDE' keyword so the script has to be manually fixed ...
            ' For now, they will just get ignored ...
            If (str.ToLower().Contains("create index `ix__fensalix_task_queuedtaskhistory_configuredtaskid`") AndAlso str.ToLower().Contains("include")) OrElse
                str.ToLower().Contains("create index `ix__fensalix_web_error_app_time_seq` on `_fensalix_web_error`") Then
                str = ""
            End If
            strMySQL = str
        ElseIf strMySQLCodeWithoutComments.Contains("IF EXISTS") AndAlso str.Trim.ToUpper().Contains("DROP VIEW ") Then
            str = FixSQLServerToMySQL(str)
            ' Splits the text into batches on GO lines with CRLF line ends. Each batch that drops
            ' a view is replaced by one MySQL statement; every other batch is converted separately
            ' by a recursive call.
            Dim strs As String() = FENSALIXStringLibrary.SplitDelimitedText(str, vbCrLf & "GO" & vbCrLf, "", False)
            For I1 As Integer = 0 To strs.Count - 1
                Dim strView As String = strs(I1)
                If strView.Trim.ToUpper().Contains("IF EXISTS") AndAlso strView.Trim.ToUpper().Contains("DROP VIEW ") Then
                    Dim lines As String() = FENSALIXStringLibrary.SplitDelimitedText(strView, vbCrLf, "", False)
                    For Each line In lines
                        ' Example: a batch "IF EXISTS (...)" CRLF "DROP VIEW `v`" becomes "DROP
                        ' VIEW If EXISTS `v`;". The name is everything after the first ten
                        ' characters of the line as written.
                        If line.ToUpper().Trim.StartsWith("DROP VIEW ") AndAlso Not line.ToUpper.Trim().StartsWith("DROP VIEW IF EXISTS") Then
                            Dim strMiddle As String = line.Substring(Len("DROP VIEW "))
                            strView = "DROP VIEW If EXISTS " & strMiddle & ";"
                            Exit For
                        End If
                    Next
                Else
                    ' JustDoBasicChanges is always False here, because True takes the first
                    ' branch.
                    strView = ConvertSQLServerIntoMySQL(strView, JustDoBasicChanges)
                End If
                strs(I1) = strView
            Next
            ' Rejoins the batches with CRLF only. The GO separators are gone, and each view drop
            ' carries its own ";".
            str = String.Join(vbCrLf, strs)
            strMySQL = str
        ElseIf strMySQLCodeWithoutComments.Contains("IF EXISTS") AndAlso str.Trim.ToUpper().Contains("DROP FUNCTION ") Then
            str = FixSQLServerToMySQL(str)
            ' Replaces the whole text with "DROP FUNCTION If EXISTS name", built from the last
            ' matching line and with no trailing ";". The IF EXISTS wrapper and everything else in
            ' the script are discarded.
            Dim strs As String() = FENSALIXStringLibrary.SplitDelimitedText(str, vbCrLf, "", False)
            For Each line In strs
                If line.ToUpper().Trim.StartsWith("DROP FUNCTION ") AndAlso Not line.ToUpper.Trim().StartsWith("DROP FUNCTION IF EXISTS") Then
                    Dim strMiddle As String = line.Substring(Len("DROP FUNCTION "))
                    str = "DROP FUNCTION If EXISTS " & strMiddle
                End If
            Next
            strMySQL = str
        ElseIf strMySQLCodeWithoutComments.Contains("IF EXISTS") AndAlso str.Trim.ToUpper().Contains("DROP PROCEDURE ") Then
            str = FixSQLServerToMySQL(str)
            ' Procedures get the same handling as functions above.
            Dim strs As String() = FENSALIXStringLibrary.SplitDelimitedText(str, vbCrLf, "", False)
            For Each line In strs
                If line.ToUpper().Trim.StartsWith("DROP PROCEDURE ") AndAlso Not line.ToUpper.Trim().StartsWith("DROP PROCEDURE IF EXISTS") Then
                    Dim strMiddle As String = line.Substring(Len("DROP PROCEDURE "))
                    str = "DROP PROCEDURE If EXISTS " & strMiddle
                End If
            Next
            strMySQL = str
        ElseIf str.IndexOf("SET ANSI_NULLS ", StringComparison.OrdinalIgnoreCase) >= 0 OrElse str.IndexOf("SET QUOTED_IDENTIFIER ", StringComparison.OrdinalIgnoreCase) >= 0 OrElse str.IndexOf("SET ANSI_PADDING ", StringComparison.OrdinalIgnoreCase) >= 0 OrElse str.IndexOf("DELIMITER", StringComparison.OrdinalIgnoreCase) >= 0 Then
            ' do nothing with these ...
            strMySQL = ""
        ElseIf DoesItHaveIfThenEnd(str) Then
            str = FixIfThenEnd(str)
            strMySQL = str
        Else
            ' Removes every @, so T-SQL variables such as @Id become plain names, the form MySQL
            ' routine parameters use. The type table and bracket stripping run before
            ' FixSQLServerToMySQL, while brackets are still there to match.
            If str.Contains("CREATE FUNCTION") Then
                str = str.Replace("@", "")
                Dim strFunction As String = str
                strFunction = ReplaceStrings(strFunction, strStringsToReplaceFor_CREATE_TABLE)

                For Each strType In strTypes
                    strFunction = FENSALIXStringLibrary.Replace(strFunction, strType, FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strType, "[", "]"), StringComparison.OrdinalIgnoreCase)
                Next
                str = FixSQLServerToMySQL(strFunction)
                str = RemoveCommentedOutLines(str)
                str = ReplaceCrLf(str)
                str = ReplaceCertainLines(str, m_strLinesToReplace)
                str = FixCertainExpressions(str)
                str = ReplaceTop(str)


                ' MySQL routines have no WITH EXECUTE AS CALLER clause, so DETERMINISTIC takes its
                ' place in the header, and the body starts with BEGIN without AS.
                str = FENSALIXStringLibrary.StringsReplace(str, "WITH EXECUTE AS CALLER", "DETERMINISTIC")

                str = FENSALIXStringLibrary.StringsReplace(str, "AS BEGIN", "BEGIN")
                strMySQL = str
            ElseIf str.Contains("CREATE VIEW") Then '----------------VIEW--------------------------
                ' A view gets the same chain as a function, minus the @, type and header changes.
                str = FixSQLServerToMySQL(str)

                str = RemoveCommentedOutLines(str)
                str = ReplaceCrLf(str)
                str = ReplaceCertainLines(str, m_strLinesToReplace)
                str = FixCertainExpressions(str)
                str = ReplaceTop(str)
                strMySQL = str
            Else   '-------------------Stored Procedure-------------------------
                ' MySQL SHOULD be able to have Uncommented out lines in Stored Procedures
                str = FixSQLServerToMySQL(str)

                ' Any other script is treated as a stored procedure and gets the same chain as a
                ' view.
                str = RemoveCommentedOutLines(str)
                str = ReplaceCrLf(str)
                str = ReplaceCertainLines(str, m_strLinesToReplace)

                str = FixCertainExpressions(str)
                str = ReplaceTop(str)
                strMySQL = str
            End If
        End If

        ' Every branch assigns strMySQL, so a value is returned in all cases; it is empty when the
        ' statement is to be skipped.
        Return strMySQL
    End Function

    ''' <summary>
    ''' Converts one CREATE TABLE script. Types, storage lines and type brackets are fixed first,
    ''' while brackets are present; then each line is adjusted for constraints and defaults. Only
    ''' after that does the common pass turn brackets into backticks. TenantID is added last because
    ''' its patterns use MySQL quoting.
    ''' </summary>
    Private Function FixCreateTable(str As String) As String
        ' This Replace is case-sensitive, so only an upper-case CREATE TABLE gets IF NOT EXISTS.
        If str.IndexOf("CREATE TABLE IF NOT EXISTS", StringComparison.OrdinalIgnoreCase) < 0 Then
            str = str.Replace("CREATE TABLE", "CREATE TABLE IF NOT EXISTS")
        End If
        str = ReplaceStrings(str, strStringsToReplaceFor_CREATE_TABLE)
        str = ReplaceCertainLines(str, m_strLinesToReplace)
        ' Runs after the (max) entries have become text, since it reads every size through CInt.
        str = ReplaceTypeToTextBasedOnSize(str)

        For Each strType In strTypes
            str = FENSALIXStringLibrary.Replace(str, strType, FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strType, "[", "]"), StringComparison.OrdinalIgnoreCase)
        Next
        Dim lines As String() = FENSALIXStringLibrary.SplitDelimitedText(str, vbCrLf, "", False)
        For I1 As Integer = 0 To lines.Count - 1
            Dim line As String = lines(I1)
            ' The first two lines, at indexes 0 and 1, are not checked as table-level constraints.
            If I1 > 1 Then
                ' Example: after "  [Id] int NOT NULL", the line "CONSTRAINT [PK_t] PRIMARY KEY
                ' CLUSTERED" becomes ",CONSTRAINT [PK_t] PRIMARY KEY". MySQL needs the comma and
                ' has no CLUSTERED keyword.
                If line.Trim.StartsWith("CONSTRAINT ", StringComparison.OrdinalIgnoreCase) OrElse line.Trim.StartsWith("PRIMARY KEY CLUSTERED", StringComparison.OrdinalIgnoreCase) Then
                    ' If the previous line does not end with a comma then one will have to be added since it is part of the CREATE TABLE statement
                    If Not lines(I1 - 1).Trim.EndsWith(",") Then
                        line = "," & line
                    End If
                    'Remove the sql server keyword that does not exist in MySQL
                    line = FENSALIXStringLibrary.Replace(line, " NONCLUSTERED", "", StringComparison.OrdinalIgnoreCase)
                    line = FENSALIXStringLibrary.Replace(line, " CLUSTERED", "", StringComparison.OrdinalIgnoreCase)

                    Dim constraintStartLocation As Integer = line.IndexOf("CONSTRAINT ", StringComparison.OrdinalIgnoreCase)
                    Dim uniqueStartLocation As Integer = line.IndexOf(" UNIQUE", StringComparison.OrdinalIgnoreCase)
                    Dim foreingStartLocation As Integer = line.IndexOf(" FOREIGN", StringComparison.OrdinalIgnoreCase)
                    ' Shortens constraint names that come before UNIQUE to the 64-character limit.
                    ' CONSTRAINT has to be at index 1 or later, which the added leading comma or
                    ' any indentation provides.
                    If constraintStartLocation >= 1 AndAlso uniqueStartLocation > constraintStartLocation Then
                        ' The name could be too long and if it is it breaks MySQL ...
                        line = EnsureNameIsNotTooLong(line, "CONSTRAINT", "UNIQUE")
                    ElseIf constraintStartLocation >= 1 AndAlso foreingStartLocation > constraintStartLocation Then
                    End If
                    lines(I1) = line
                End If
            End If

            ' Replace "CONSTRAINT yyy DEFAULT XXX FOR yy" with "DEFAULT XXX"
            If line.IndexOf(" CONSTRAINT ", StringComparison.OrdinalIgnoreCase) > 1 AndAlso line.IndexOf(" DEFAULT ") > 0 Then
                ' remove the constraint name at the beginning ...
                ' remove the CONSTRAINT ... for ... at the end
                Dim intConstraintLocation As Integer = line.IndexOf(" CONSTRAINT ")
                ' Example: "  [Flag] bit NOT NULL CONSTRAINT [DF_t_Flag] DEFAULT ((0))," keeps the
                ' text before " CONSTRAINT ". It then appends the default part with all
                ' parentheses removed, " DEFAULT 0,", giving "  [Flag] bit NOT NULL DEFAULT 0,".
                ' The two positions here are found case-sensitively.
                Dim intDefaultLocation As Integer = line.IndexOf(" DEFAULT ")
                Dim strDefaultToEnd As String = line.Substring(intDefaultLocation)
                Dim strDefaultBefore As String = ""
                ' A newid() default is dropped: the column keeps its text before CONSTRAINT plus a
                ' comma, and inside an ALTER TABLE line the whole line is blanked.
                If strDefaultToEnd.IndexOf("newid()", StringComparison.OrdinalIgnoreCase) > 0 Then
                    If line.Contains("ALTER TABLE") Then
                        strDefaultBefore = ""
                    Else
                        strDefaultBefore = line.Substring(0, intConstraintLocation) & ","
                    End If
                Else
                    strDefaultToEnd = strDefaultToEnd.Replace("(", "").Replace(")", "")
                    strDefaultBefore = line.Substring(0, intConstraintLocation) & strDefaultToEnd
                End If

                lines(I1) = strDefaultBefore

            End If

        Next
        str = String.Join(vbCrLf, lines)
        ' The common pass now converts brackets to backticks on the rejoined text.
        str = FixSQLServerToMySQL(str)
        'Now the code is in MySQL
        If FENSALIXFeatures.UseMultiTenantID Then
            str = CreateWithTenantID(str)
        End If

        ' This table's script is dropped after conversion, which is why the test uses the backtick
        ' and IF NOT EXISTS form.
        If str.ToLower.Contains("create table if not exists `_fensalix_web_error`") Then
            str = ""
        End If
        Return str
    End Function

    ''' <summary>
    ''' Applies each pair to the whole text in row order, ignoring case, so a later pair sees the
    ''' output of earlier ones. Spacing variants such as "WITH (NOLOCK)" and "WITH ( NOLOCK )" each
    ''' need their own row.
    ''' </summary>
    Overridable Function ReplaceStrings(str As String, StringsToReplace As String(,)) As String
        For I1 As Integer = 0 To StringsToReplace.GetLength(0) - 1
            Dim strToReplace As String = StringsToReplace(I1, 0)
            Dim strReplaceWith As String = StringsToReplace(I1, 1)
            str = FENSALIXStringLibrary.Replace(str, strToReplace, strReplaceWith, StringComparison.OrdinalIgnoreCase)
        Next
        Return str
    End Function

    ''' <summary>
    ''' The method looks for the "varchar" OR "nvarchar" property in sql server and if it has a value "max"
    ''' or the value is greater than or equal than 1000 then it will replace the type "nvarchar / varchar" to "text",
    ''' as mysql identify the type of data as text for the particular value greater than or equal to >= 1000
    ''' </summary>
    ''' <param name="str">String value</param>
    ''' <returns>String value</returns>
    Overridable Function ReplaceTypeToTextBasedOnSize(str As String) As String
        Dim strTypesForText As String() =
            {"[nvarchar](", "nvarchar(", "[varchar](", "varchar("}

        Dim strTextForType As String = "text"
        Dim intSizeForType As Integer = 1000

        Dim sb As StringBuilder = New StringBuilder(str)

        ' Scans the four prefixes one after another. "varchar(" also finds the tail of
        ' "nvarchar(", which is harmless because any nvarchar of 1000 or more has already become
        ' text by then.
        For I1 As Integer = 0 To strTypesForText.Count - 1
            Dim intFromThisPosition As Integer = 0
            Dim intPositionOfType As Integer = 0
            Do While intPositionOfType <> -1
                intPositionOfType = str.IndexOf(strTypesForText(I1), intFromThisPosition, StringComparison.OrdinalIgnoreCase)
                If intPositionOfType <> -1 Then
                    intFromThisPosition = intPositionOfType + strTypesForText(I1).Length
                    ' The size is the text between the prefix and the next ")". Example:
                    ' "[nvarchar](4000)" has size 4000, which is 1000 or more, so the prefix, the
                    ' size and the ")" are removed and "text" is inserted; "[nvarchar](999)"
                    ' stays.
                    Dim TypeSizeFound As String = str.Substring(intFromThisPosition, str.IndexOf(")", intPositionOfType, StringComparison.OrdinalIgnoreCase) - intFromThisPosition)
                    If CInt(TypeSizeFound) >= intSizeForType Then
                        sb.Remove(intPositionOfType, TypeSizeFound.Length + strTypesForText(I1).Length + 1)
                        sb.Insert(intPositionOfType, strTextForType)
                        intFromThisPosition = intPositionOfType + strTextForType.Length
                        ' str is refreshed from the builder only after a change, so positions read
                        ' from str always match the builder.
                        str = sb.ToString()
                    End If
                End If
            Loop

        Next
        Return str
    End Function

    ''' <summary>
    ''' Inserts ", `TenantID`" just before the ")" that follows each match of each keyword.
    ''' intWhereToCopy is shared across keywords, so a later keyword is only searched for after the
    ''' last insertion point. Example: "PRIMARY KEY (`Id`)" becomes "PRIMARY KEY (`Id`,
    ''' `TenantID`)". If a match has no ")" after it, the input is returned unchanged.
    ''' </summary>
    Overridable Function AddTenantIDToKeys(str As String, strToMatch As String()) As String
        Dim Result As String = ""
        Dim intBeginning As Integer = 0
        Dim intWhereToCopy As Integer = 0
        For Each strName In strToMatch
            Dim intStart As Integer = 0
            Do While intStart <> -1
                intStart = str.IndexOf(strName, intWhereToCopy)
                If intStart <> -1 Then
                    intBeginning = str.IndexOf(")", intStart)
                    If intBeginning < 0 Then
                        Return str
                    End If
                    Result = Result & str.Substring(intWhereToCopy, intBeginning - intWhereToCopy)
                    Result = Result & ", `TenantID`"
                    intWhereToCopy = intBeginning
                End If
            Loop
        Next
        ' Copies the tail after the last insertion point unchanged.
        str = Result & str.Substring(intWhereToCopy, str.Length - intWhereToCopy)
        Return str
    End Function

    ''' <summary>
    ''' Inserts the TenantID column definition before the first "CONSTRAINT ", or failing that the
    ''' first "PRIMARY KEY ", then adds TenantID to the primary key and unique column lists. When
    ''' that constraint line starts with "," (as FixCreateTable may make it), the comma ends the
    ''' previous column and the inserted text brings its own.
    ''' </summary>
    Overridable Function CreateWithTenantID(str As String) As String
        Dim intPK As Integer = str.IndexOf("CONSTRAINT ")
        If intPK = -1 Then
            intPK = str.IndexOf("PRIMARY KEY ")
        End If
        If intPK <> -1 Then
            str = str.Substring(0, intPK) & "`TenantID` int NOT NULL DEFAULT 0," & vbCrLf & str.Substring(intPK, str.Length - intPK)
            ' Continue to add TenantID but now it is after the PK
        End If
        Dim strArray As String() = {"PRIMARY KEY", "UNIQUE"}
        Return AddTenantIDToKeys(str, strArray)
    End Function

    Overridable Function AddTenantIDInForeignKey(str As String) As String
        ' Adds TenantID to both the local list after FOREIGN KEY and the referenced list after
        ' REFERENCES, so the two composite keys line up.
        Dim strArray As String() = {"FOREIGN KEY", "REFERENCES"}
        Return AddTenantIDToKeys(str, strArray)
    End Function

    ''' <summary>
    ''' Will remove the commented out lines 1 that does not contain the string "TenantID" or "TenantKeepMeID"
    '''                                      2 that contains "#comment" which is added by the GitHook ...
    ''' List of a single line commented out with -- and no white space with -- <x>
    ''' list of a single lines that has TenantID in the line
    ''' </summary>
    ''' <param name="str">TheString to change</param>
    ''' <param name="RemoveAll">Should the code remove *all* of the commented out lines should in the code.</param>
    ''' <returns>The string with the definitions for the TenantID or TenantKeepMeID and one of the lines is the existing commented out line.</returns>
    Overridable Function RemoveCommentedOutLines(str As String, Optional RemoveAll As Boolean = False) As String
        ' Lines are blanked rather than deleted, so line positions stay the same. A "--" at the
        ' start of a line is first normalized to "-- ", so "--TenantID int" becomes "-- TenantID
        ' int" and is kept.
        Dim LstrCode As String() = FENSALIXStringLibrary.SplitDelimitedText(str, vbCrLf, "", False)
        For I1 As Integer = 0 To LstrCode.Count - 1
            Dim line As String = LstrCode(I1)
            If line.StartsWith("--") AndAlso Not line.StartsWith("-- ") Then
                line = "-- " & line.Substring(2)
                LstrCode(I1) = line
            End If
            If line.StartsWith("-- ") Then
                ' If any of the custom comments are on a line (script start, revision history, etc then leave them alone ...
                If line.IndexOf("TenantID", StringComparison.OrdinalIgnoreCase) = -1 AndAlso line.IndexOf("TenantKeepMeID", StringComparison.OrdinalIgnoreCase) = -1 OrElse
                            line.IndexOf("#comment", StringComparison.InvariantCultureIgnoreCase) >= 0 Then
                    ' Without RemoveAll, the "-- Script: " and "-- SCRIPT_START:" header lines are
                    ' kept. TenantID lines without #comment are kept even with RemoveAll.
                    If RemoveAll OrElse (Not line.StartsWith("-- Script: ", StringComparison.InvariantCultureIgnoreCase) AndAlso Not line.StartsWith("-- SCRIPT_START:", StringComparison.InvariantCultureIgnoreCase)) Then
                        LstrCode(I1) = ""
                    End If
                End If
            End If
        Next
        str = String.Join(vbCrLf, LstrCode)
        Return str
    End Function

    Overridable Function ReplaceCrLf(str As String) As String
        ' A line break built in dynamic T-SQL by concatenating char(13)+char(10) becomes a real
        ' CRLF in the script text.
        Return str.Replace("'+char(13)+char(10)+'", vbCrLf)
    End Function

    ''' <summary>
    ''' For each pattern in turn, the text is split into lines, matching lines are replaced and the
    ''' text is rejoined, so later patterns see earlier replacements. A trailing comma on a replaced
    ''' line is kept: ") ON [PRIMARY]," becomes "),".
    ''' </summary>
    Overridable Function ReplaceCertainLines(str As String, LinesToReplace As String(,)) As String
        For I1 As Integer = 0 To LinesToReplace.GetLength(0) - 1
            Dim strToReplace As String = LinesToReplace(I1, 0)
            Dim strReplaceWith As String = LinesToReplace(I1, 1)
            Dim lines As String() = FENSALIXStringLibrary.SplitDelimitedText(str, vbCrLf, "", False)
            For I2 As Integer = 0 To lines.Count - 1
                Dim line As String = lines(I2)
                If DoesTextMatchPattern(line, strToReplace) Then
                    lines(I2) = strReplaceWith
                    If line.Trim.EndsWith(",") Then
                        lines(I2) = strReplaceWith & ","
                    Else
                        lines(I2) = strReplaceWith
                    End If
                End If
            Next
            str = String.Join(vbCrLf, lines)
        Next

        Return str
    End Function

    ''' <summary>
    ''' Works one line at a time, so an expression split across lines is left as it is.
    ''' </summary>
    Overridable Function FixCertainExpressions(str As String) As String
        Dim lines As String() = FENSALIXStringLibrary.SplitDelimitedText(str, vbCrLf, "", False)
        For I2 As Integer = 0 To lines.Count - 1
            Dim line As String = lines(I2)

            ' The first CAST( is located once and reused by the VARCHAR, INT and BIT checks.
            Dim intCASTLocation As Integer = line.IndexOf("CAST(", StringComparison.OrdinalIgnoreCase)

            Dim VarCharLocation As Integer = line.IndexOf(" AS VARCHAR", StringComparison.OrdinalIgnoreCase)
            ' MySQL's CAST accepts CHAR as a target but not VARCHAR.
            If intCASTLocation >= 0 AndAlso VarCharLocation > 0 AndAlso intCASTLocation < VarCharLocation Then
                line = FENSALIXStringLibrary.Replace(line, " AS VARCHAR", " AS CHAR", StringComparison.OrdinalIgnoreCase)
                lines(I2) = line
            End If

            Dim IntLocation As Integer = line.IndexOf(" AS INT)", StringComparison.OrdinalIgnoreCase)
            ' MySQL's CAST has no INT target; integers are cast with SIGNED or UNSIGNED, and
            ' UNSIGNED is used here.
            If intCASTLocation >= 0 AndAlso IntLocation > 0 AndAlso intCASTLocation < IntLocation Then
                line = FENSALIXStringLibrary.Replace(line, " AS INT)", " AS UNSIGNED)", StringComparison.OrdinalIgnoreCase)
                lines(I2) = line
            End If

            ' Make the radio boxes work a lot better ...
            Dim intLastCASTLocation As Integer = line.LastIndexOf("CAST(", StringComparison.OrdinalIgnoreCase)
            Dim bitLocation As Integer = line.IndexOf(" AS BIT)", StringComparison.OrdinalIgnoreCase)
            Dim bitLastLocation As Integer = line.LastIndexOf(" AS BIT)", StringComparison.OrdinalIgnoreCase)
            ' Unwraps only a line with exactly one CAST( and one " AS BIT)", in that order.
            ' Example: "SELECT CAST(IsActive AS BIT) AS IsActive" becomes "SELECT IsActive AS
            ' IsActive".
            If intCASTLocation >= 0 AndAlso bitLocation > 0 AndAlso intCASTLocation < bitLocation AndAlso
                intCASTLocation = intLastCASTLocation AndAlso bitLocation = bitLastLocation Then
                line = FENSALIXStringLibrary.Replace(line, "CAST(", "", StringComparison.OrdinalIgnoreCase)
                line = FENSALIXStringLibrary.Replace(line, " AS BIT)", "", StringComparison.OrdinalIgnoreCase)
                lines(I2) = line
            End If

            ' Fix the {Exec(ute)] statements ...
            If line.Trim.IndexOf("EXEC ", StringComparison.OrdinalIgnoreCase) = 0 OrElse line.Trim.IndexOf("EXECUTE ", StringComparison.OrdinalIgnoreCase) = 0 Then
                line = FENSALIXStringLibrary.Replace(line, "EXECUTE ", "CALL ", StringComparison.OrdinalIgnoreCase)
                line = FENSALIXStringLibrary.Replace(line, "EXEC ", "CALL ", StringComparison.OrdinalIgnoreCase)
                line = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(line, "", ";")
                Dim intAfterCall As Integer = Len("CALL ")
                Dim intFirstSpaceAfterCallName As Integer = line.IndexOf(" ", intAfterCall + 1) ' gets the first space after "CALL " ...
                line = line.Substring(0, intFirstSpaceAfterCallName) & "(" & line.Substring(intFirstSpaceAfterCallName + 1) & ");"
                lines(I2) = line
            End If

            ' T-SQL CONVERT(type, expr) is reduced to just its expression.
            Dim ConvertLocation As Integer = line.IndexOf("CONVERT(", StringComparison.OrdinalIgnoreCase)

            While ConvertLocation >= 0
                Dim intCommaLocation As Integer = line.IndexOf(",", ConvertLocation, StringComparison.OrdinalIgnoreCase)

                Dim CloseBracketLocation As Integer = -1
                Dim CloseBracketSkipLength As Integer = 0
                Dim CloseBracketCompleteSkip As String = String.Empty
                Dim BracketFound As Boolean = False
                Dim StartFromThisPos As Integer = ConvertLocation
                ' The matching ")" is the first one at which the span from CONVERT( holds as many
                ' "(" as ")". Example: in "CONVERT(varchar(10), x)", the ")" of varchar(10) is
                ' passed over and the last one matches, so the whole call is replaced by " x".
                While BracketFound = False
                    CloseBracketLocation = line.IndexOf(")", StartFromThisPos, StringComparison.OrdinalIgnoreCase)
                    If CloseBracketLocation < 0 Then
                        Exit While
                    End If
                    CloseBracketSkipLength = CloseBracketLocation - ConvertLocation
                    CloseBracketCompleteSkip = line.Substring(ConvertLocation, CloseBracketSkipLength + 1)

                    Dim CountOfStr1 As Integer = CloseBracketCompleteSkip.Split("("c).Count
                    Dim CountOfStr2 As Integer = CloseBracketCompleteSkip.Split(")"c).Count
                    If CountOfStr1 = CountOfStr2 Then
                        BracketFound = True
                    Else
                        StartFromThisPos = CloseBracketLocation + 1
                    End If

                End While
                If CloseBracketLocation >= 0 Then
                    ' Start from the Open bracket and go to the first Close bracket is a problem ...
                    Dim CharCount As Integer = CloseBracketLocation - intCommaLocation 'CALCULATE WHERE THE CONVERT IS CONTAINED
                    Dim CONVERTString As String = line.Substring(intCommaLocation + 1, CharCount - 1)

                    line = FENSALIXStringLibrary.Replace(line, CloseBracketCompleteSkip, CONVERTString, StringComparison.OrdinalIgnoreCase)

                    lines(I2) = FENSALIXStringLibrary.Replace(line, CloseBracketCompleteSkip, CONVERTString, StringComparison.OrdinalIgnoreCase)
                Else
                    Exit While
                End If
                ' Searching again from the start is enough, because a replaced call no longer
                ' contains CONVERT(.
                ConvertLocation = line.IndexOf("CONVERT(", StringComparison.OrdinalIgnoreCase)
            End While

            ' MySQL treats "--" as a comment only when whitespace follows it. On a line without
            ' quotes, every "--" gets a space. On a line with quotes, only a comment preceded by
            ' nothing but spaces or tabs is fixed, so a "--" inside a string literal is not
            ' touched.
            If line.Contains("--") Then
                If Not line.Contains("""") AndAlso Not line.Contains("'") Then
                    line = line.Replace("--", "-- ")
                    lines(I2) = line
                Else
                    Dim intFirstUnprotected As Integer = line.IndexOf("--")
                    Dim intFirstProtected As Integer = line.IndexOf("-- ")
                    If intFirstUnprotected <> intFirstProtected Then
                        Dim strBeforeCmnt As String = line.Substring(0, intFirstUnprotected)
                        Dim blnAllSpaces As Boolean = True
                        For Each ch As Char In strBeforeCmnt.ToCharArray
                            If ch <> " "c AndAlso ch <> ControlChars.Tab Then
                                blnAllSpaces = False
                                Exit For
                            End If
                        Next
                        If blnAllSpaces Then
                            lines(I2) = line.Substring(0, intFirstUnprotected) & "-- " & line.Substring(intFirstUnprotected + 2)
                        End If
                    End If
                End If
            End If

            ' Example: "DATEADD(dd, 7, d)" splits into three parts and becomes "DATE_ADD(d,
            ' INTERVAL 7 DAY)"; the final ")" comes from the untouched rest of the line. Only a
            ' call with exactly three comma-separated parts before its first ")" is rewritten, and
            ' the gate here is case-sensitive.
            If line.Contains("DATEADD(") Then
                Dim intDateaddLocation As Integer = line.IndexOf("DATEADD(", StringComparison.OrdinalIgnoreCase)
                Dim intCloseBracketLocation As Integer = line.IndexOf(")", intDateaddLocation, StringComparison.OrdinalIgnoreCase)
                Do While intDateaddLocation >= 0 AndAlso intCloseBracketLocation > intDateaddLocation
                    Dim strInBetween As String = line.Substring(intDateaddLocation, intCloseBracketLocation - intDateaddLocation)
                    Dim strValues As String() = strInBetween.Split(","c)
                    If strValues.Length = 3 Then
                        Dim strDatepart As String = Trim(strValues(0).Replace("DATEADD(", ""))
                        Dim strNumber As String = Trim(strValues(1))
                        Dim strDate As String = Trim(strValues(2))
                        ' The datepart is compared as a whole word, so a name already in MySQL
                        ' form, such as DAY, passes through unchanged.
                        For I1 As Integer = 0 To DateTimeReplaces.GetLength(0) - 1
                            Dim strDateTimeReplace As String = DateTimeReplaces(I1, 0)
                            Dim strDateTimeReplaceWith As String = DateTimeReplaces(I1, 1)
                            If String.Equals(strDatepart, strDateTimeReplace, StringComparison.OrdinalIgnoreCase) Then
                                strDatepart = strDateTimeReplaceWith
                                Exit For
                            End If
                        Next
                        Dim strDateAddReplaced As String = "DATE_ADD(" & strDate & ", INTERVAL " & strNumber & " " & strDatepart
                        line = line.Substring(0, intDateaddLocation) & strDateAddReplaced & line.Substring(intCloseBracketLocation)
                    End If
                    ' The next search starts from the old closing-bracket position.
                    intDateaddLocation = line.IndexOf("DATEADD(", intCloseBracketLocation, StringComparison.OrdinalIgnoreCase)
                    intCloseBracketLocation = intDateaddLocation
                    If intDateaddLocation > 0 Then
                        intCloseBracketLocation = line.IndexOf(")", intDateaddLocation, StringComparison.OrdinalIgnoreCase)
                    End If
                Loop
                lines(I2) = line
            End If

        Next

        str = String.Join(vbCrLf, lines)
        Return str
    End Function

    ''' <summary>
    ''' Shortens the identifier between the first TagBefore and the first TagAfter when it exceeds
    ''' MySQL's 64-character limit. Nothing changes if TagBefore is at index 0 or TagAfter does not
    ''' come after it.
    ''' </summary>
    Overridable Function EnsureNameIsNotTooLong(str As String, TagBefore As String, TagAfter As String) As String
        TagBefore = FENSALIXStringLibrary.EnsureStringIsEnclosed(TagBefore, "", " ")
        TagAfter = FENSALIXStringLibrary.EnsureStringIsEnclosed(TagAfter, " ", "")
        Dim intStart As Integer = str.IndexOf(TagBefore, StringComparison.OrdinalIgnoreCase)
        Dim intEnd As Integer = str.IndexOf(TagAfter, StringComparison.OrdinalIgnoreCase)
        If intStart >= 1 AndAlso intEnd > intStart Then
            intStart = intStart + TagBefore.Length
            Dim OldName As String = str.Substring(intStart, intEnd - intStart)
            Dim NewName As String = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(OldName.Trim(), "[", "]")
            NewName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(NewName.Trim(), "`", "`")
            ' Example: an 80-character name whose hash code gives the digits 123456789 keeps its
            ' first 54 characters followed by those 9 digits, 63 characters in all. Every
            ' occurrence of the original text, including quotes and spaces, is replaced by the
            ' bare new name.
            If Len(NewName) > 64 Then
                ' create a unique string
                Dim UniqueName As String = NewName.GetHashCode().ToString().Replace("-", "")
                NewName = NewName.Substring(0, 63 - UniqueName.Length) & UniqueName
                str = str.Replace(OldName, NewName)
            End If
        End If
        Return str
    End Function

    ''' <summary>
    ''' Falls back to a prefix test on the trimmed, lower-cased text with * removed. So "BEGIN*"
    ''' matches "  begin tran", and "GO" matches any line starting with go.
    ''' </summary>
    Overridable Function DoesTextMatchPattern(Text As String, Pattern As String) As Boolean
        Dim blnAns As Boolean = FENSALIXStringLibrary.DoesTextMatchPattern(Text, Pattern)
        If Not blnAns Then
            ' This was not matching the pattern "BEGIN*"
            blnAns = Text.Trim.ToLower.StartsWith(Pattern.ToLower.Trim.Replace("*", ""))
        End If
        Return blnAns
    End Function

    ''' <summary>
    ''' Figures out if the code contains one of the larger block constructs (IF, WHILE, etc)
    ''' </summary>
    ''' <param name="str">String to check for if then end (in the future IF .. THEN .. END IF, etc)</param>
    ''' <returns>True or False depending on if at least one if then end is in the code.</returns>
    Overridable Function DoesItHaveIfThenEnd(str As String) As Boolean
        ' Records the index of the last line starting with IF, BEGIN and END, without trimming.
        ' Returns True when that IF is not the first line, the last BEGIN follows it and the last
        ' END follows that. Example: "CREATE PROCEDURE p", "AS", "IF @x = 1", "BEGIN", "SET @y =
        ' 1", "END" gives indexes 2, 3 and 5, so True.
        Dim lines As String() = FENSALIXStringLibrary.SplitDelimitedText(str, vbCrLf, "", False)
        Dim intIf As Integer
        Dim intBegin As Integer
        Dim intEnd As Integer
        For I1 As Integer = 0 To lines.Count - 1
            Dim line As String = lines(I1)
            If line.StartsWith("IF ", StringComparison.OrdinalIgnoreCase) Then
                intIf = I1
            ElseIf line.StartsWith("BEGIN", StringComparison.OrdinalIgnoreCase) Then
                intBegin = I1
            ElseIf line.StartsWith("END", StringComparison.OrdinalIgnoreCase) Then
                intEnd = I1
            End If
        Next
        Return intIf > 0 AndAlso intBegin > intIf AndAlso intEnd > intBegin
    End Function

    ''' <summary>
    ''' Shared, so it works without an instance. Only lines that start with SET and contain "
    ''' IDENTITY_INSERT " are blanked, and the first check skips splitting text that has none.
    ''' </summary>
    Shared Function RemoveIdentityInsertLines(str As String) As String
        If str.IndexOf(" IDENTITY_INSERT ", StringComparison.OrdinalIgnoreCase) >= 0 Then
            Dim lines As String() = FENSALIXStringLibrary.SplitDelimitedText(str, vbCrLf, "", False)
            For I1 As Integer = 0 To lines.Count - 1
                Dim line As String = lines(I1)
                If line.Trim.StartsWith("SET ", StringComparison.OrdinalIgnoreCase) AndAlso line.IndexOf(" IDENTITY_INSERT ", StringComparison.OrdinalIgnoreCase) >= 0 Then
                    line = ""
                    lines(I1) = line
                End If
            Next
            str = String.Join(vbCrLf, lines)
        End If
        Return str
    End Function

    Overridable Function FixIfThenEnd(str As String) As String

        Return str
    End Function


End Class
