''' <summary>
''' This class acts as a namespace to hold the regular expressions used for SQL processing
''' </summary>
''' <remarks></remarks>
Public Class CCCSQLRegExLibrary

    ''' <summary>
    ''' Each shared field caches the Regex that its property builds on first read. Nothing means it
    ''' is not built yet; after the first read, every later read returns that same instance.
    ''' </summary>
    Private Shared m_ColumnRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_ColumnMySQLRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_ColumnNamesFromExpressionRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_CheckConstraintMessageRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_UniqueIndexMessageRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_NullColumnMessageRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_DuplicateKeyMessageRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_RemoveColumnSpecialCharsRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_DBObjectNameRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_SnapshotIDVirtualColumnRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_ExtendedStoredProcedureRegEx As Text.RegularExpressions.Regex = Nothing

#Region "Public Properties"

    ''' <summary>
    ''' Built from GenerateColumnRegEx(False), so names must be quoted with square brackets. The
    ''' second argument to CreateRegExObject is False here, while the error-message patterns below
    ''' pass True.
    ''' </summary>
    Public Shared ReadOnly Property ColumnRegEx As Text.RegularExpressions.Regex
        Get
            If (m_ColumnRegEx Is Nothing) Then
                m_ColumnRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateColumnRegEx(False), False)
            End If

            Return m_ColumnRegEx
        End Get
    End Property

    ''' <summary>
    ''' Same shape as ColumnRegEx but built with backtick quoting. `Orders`.`Qty` matches here,
    ''' where [Orders].[Qty] would not.
    ''' </summary>
    Public Shared ReadOnly Property ColumnMySQLRegEx As Text.RegularExpressions.Regex
        Get
            If (m_ColumnMySQLRegEx Is Nothing) Then
                m_ColumnMySQLRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateColumnRegEx(True), False)
            End If

            Return m_ColumnMySQLRegEx
        End Get
    End Property

    Public Shared ReadOnly Property ColumnNamesFromExpressionRegEx As Text.RegularExpressions.Regex
        Get
            If (m_ColumnNamesFromExpressionRegEx Is Nothing) Then
                ' Unlike ColumnRegEx, this pattern also accepts names without brackets, so it
                ' finds bare words as well as quoted ones.
                m_ColumnNamesFromExpressionRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateColumnNamesFromExpressionRegEx, False)
            End If

            Return m_ColumnNamesFromExpressionRegEx
        End Get
    End Property

    Public Shared ReadOnly Property CheckConstraintMessageRegEx As Text.RegularExpressions.Regex
        Get
            If (m_CheckConstraintMessageRegEx Is Nothing) Then
                ' The message patterns are built once and reused for every error string parsed
                ' afterwards.
                m_CheckConstraintMessageRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateCheckConstraintMessageRegEx, True)
            End If

            Return m_CheckConstraintMessageRegEx
        End Get
    End Property

    Public Shared ReadOnly Property UniqueIndexMessageRegEx As Text.RegularExpressions.Regex
        Get
            If (m_UniqueIndexMessageRegEx Is Nothing) Then
                m_UniqueIndexMessageRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateUniqueIndexMessageRegEx, True)
            End If

            Return m_UniqueIndexMessageRegEx
        End Get
    End Property

    Public Shared ReadOnly Property NullColumnMessageRegEx As Text.RegularExpressions.Regex
        Get
            If (m_NullColumnMessageRegEx Is Nothing) Then
                m_NullColumnMessageRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateNullColumnMessageRegEx, True)
            End If

            Return m_NullColumnMessageRegEx
        End Get
    End Property

    Public Shared ReadOnly Property DuplicateKeyMessageRegEx As Text.RegularExpressions.Regex
        Get
            If (m_DuplicateKeyMessageRegEx Is Nothing) Then
                m_DuplicateKeyMessageRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateDuplicateKeyMessageRegEx, True)
            End If

            Return m_DuplicateKeyMessageRegEx
        End Get
    End Property

    Public Shared ReadOnly Property RemoveColumnSpecialCharsRegEx As Text.RegularExpressions.Regex
        Get
            If (m_RemoveColumnSpecialCharsRegEx Is Nothing) Then
                ' This regular expression matches any of a wide range of special characters used in expressions
                '!"£$%^&*()-_=+|\,.<>/?;'#:@~[]{} 
                m_RemoveColumnSpecialCharsRegEx = FENSALIXRegExUtils.CreateRegExObject("[!""£$%^&*()\-_=+|\\,.<>/?;'#:@~\[\]{} ]", False)
            End If

            Return m_RemoveColumnSpecialCharsRegEx
        End Get
    End Property

    Public Shared ReadOnly Property DBObjectNameRegEx As Text.RegularExpressions.Regex
        Get
            If (m_DBObjectNameRegEx Is Nothing) Then
                ' This expression matches a DB object name, whether or not it is contained within square brackets
                m_DBObjectNameRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateDBObjectNameRegEx, False)
            End If

            Return m_DBObjectNameRegEx
        End Get
    End Property

    Public Shared ReadOnly Property SnapshotIDVirtualColumnRegEx As Text.RegularExpressions.Regex
        Get
            If (m_SnapshotIDVirtualColumnRegEx Is Nothing) Then
                ' Matches a bracketed name followed by .[_SnapshotID], e.g.
                ' "[Orders].[_SnapshotID]". The first name may not contain "[", so in
                ' "[a].[b].[_SnapshotID]" the match starts at "[b]".
                m_SnapshotIDVirtualColumnRegEx = FENSALIXRegExUtils.CreateRegExObject("\[[^\[]+\]\.\[_SnapshotID\]", True)
            End If

            Return m_SnapshotIDVirtualColumnRegEx
        End Get
    End Property

    Public Shared ReadOnly Property ExtendedStoredProcedureRegEx As Text.RegularExpressions.Regex
        Get
            If (m_ExtendedStoredProcedureRegEx Is Nothing) Then
                ' This expression matches any definitions that contain extended stored procedures
                ' any [xp_]<whitespace> or <whitespace>[xp_]<whitespace>
                m_ExtendedStoredProcedureRegEx = FENSALIXRegExUtils.CreateRegExObject("(\sxp_.*\s)|(^xp_.*\s)|(\sxp_.*$)|(^xp_.*$)", True)
            End If

            Return m_ExtendedStoredProcedureRegEx
        End Get
    End Property

#End Region

    ''' <summary>
    ''' This matches a reference to a single SQL column
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function GenerateColumnRegEx(ByVal UseMySQL As Boolean) As String

        ' The pieces are regex text, so the default square brackets are escaped. The backticks
        ' used when UseMySQL is True need no escape.
        Dim strLeftColumnQuoteRegEx As String = "\["
        Dim strRightColumnQuoteRegEx As String = "\]"

        If UseMySQL = True Then

            strLeftColumnQuoteRegEx = "`"
            strRightColumnQuoteRegEx = "`"

        End If

        Dim sbFullColumnRegEx As Text.StringBuilder = New Text.StringBuilder

        ' Put together the regular expression to match a column reference
        sbFullColumnRegEx.Append(strLeftColumnQuoteRegEx)
        ' A quoted table name: one or more word characters or spaces, e.g. "[Order Date]".
        sbFullColumnRegEx.Append("[\w ]{1,}")
        sbFullColumnRegEx.Append(strRightColumnQuoteRegEx)

        Dim sbLinkColumnReg As Text.StringBuilder = New Text.StringBuilder

        'here i need to match the existing link regular expression based on the column name reg
        sbLinkColumnReg.Append(strLeftColumnQuoteRegEx)
        ' Inside the quotes is either a two-part "Link:" name or a plain name. Unlike the table
        ' part, "%" is allowed here, so "[Total %]" matches.
        sbLinkColumnReg.Append("(Link:[\w ]{1,}.[\w %]{1,}|[\w %]{1,})")
        sbLinkColumnReg.Append(strRightColumnQuoteRegEx)

        Dim sbNormalColumnReg As Text.StringBuilder = New Text.StringBuilder

        'here i need to match the column name without brackets
        sbNormalColumnReg.Append("(Link:[\w]{1,}.[\w]{1,}|[\w]{1,})")

        ' The result is one group with two alternatives, the qualified one first. At
        ' "[Orders].[Qty]" the engine therefore returns the whole reference rather than stopping
        ' at "[Orders]". With False the text is (\[[\w ]{1,}\]\.\[(Link:...|[\w
        ' %]{1,})\]|\[(Link:...|[\w %]{1,})\]).
        Dim sbFullColumnRegEx2 As Text.StringBuilder = New Text.StringBuilder
        sbFullColumnRegEx2.Append("(")
        sbFullColumnRegEx2.Append(sbFullColumnRegEx.ToString)
        sbFullColumnRegEx2.Append("\.")
        sbFullColumnRegEx2.Append(sbLinkColumnReg.ToString)
        sbFullColumnRegEx2.Append("|")
        sbFullColumnRegEx2.Append(sbLinkColumnReg.ToString)
        sbFullColumnRegEx2.Append(")")
        Return sbFullColumnRegEx2.ToString

    End Function

    ''' <summary>
    ''' This matches a reference to a single SQL column, a reference to a column qualified by a table name,
    ''' or a reference to an aggregated function applied to a column, such as SUM() or AVG().
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function GenerateColumnNamesFromExpressionRegEx() As String

        ' Place the regular expression in to a string builder
        ' Declare a string builder to store the regular expression
        Dim sbFullColumnReg As Text.StringBuilder = New Text.StringBuilder

        ' Put together the regular expression to match a column reference
        sbFullColumnReg.Append("\[")
        ' sbFullColumnReg is a bracketed name that may contain spaces. sbBasicColumnReg below is
        ' the same name without brackets, which therefore cannot contain spaces.
        sbFullColumnReg.Append("[\w ]{1,}")
        sbFullColumnReg.Append("\]")

        Dim sbBasicColumnReg As Text.StringBuilder = New Text.StringBuilder
        sbBasicColumnReg.Append("[\w]{1,}")

        ' Place the regular expression in to a string builder
        ' Declare a string builder to store the regular expression
        Dim sbFullColumnReg2 As Text.StringBuilder = New Text.StringBuilder

        ' Put together the regular expression to match a column reference
        sbFullColumnReg2.Append("\[")
        ' The "2" variants add the two-part "Link:" form. They serve as the column side of a
        ' qualified reference, or as a name standing alone.
        sbFullColumnReg2.Append("(Link:[\w ]{1,}.[\w ]{1,}|[\w ]{1,})")
        sbFullColumnReg2.Append("\]")


        ' matching also the column names not contained within []
        Dim sbBasicColumnReg2 As Text.StringBuilder = New Text.StringBuilder
        sbBasicColumnReg2.Append("(Link:[\w]{1,}.[\w]{1,}|[\w]{1,})")

        Dim sbComplexRegex As Text.StringBuilder = New Text.StringBuilder

        ' There are six alternatives, tried left to right: bracketed or bare table with bracketed
        ' or bare column, then a lone bracketed name, then a lone bare name. Qualified forms come
        ' first, so "dbo.[Amount]" is one match rather than "dbo" and "[Amount]" separately.
        sbComplexRegex.Append("(")

        sbComplexRegex.Append(sbFullColumnReg.ToString)
        sbComplexRegex.Append("\.")
        sbComplexRegex.Append(sbFullColumnReg2.ToString)
        sbComplexRegex.Append("|")

        sbComplexRegex.Append(sbFullColumnReg.ToString)
        sbComplexRegex.Append("\.")
        sbComplexRegex.Append(sbBasicColumnReg2.ToString)
        sbComplexRegex.Append("|")

        sbComplexRegex.Append(sbBasicColumnReg.ToString)
        sbComplexRegex.Append("\.")
        sbComplexRegex.Append(sbFullColumnReg.ToString)
        sbComplexRegex.Append("|")

        sbComplexRegex.Append(sbBasicColumnReg.ToString)
        sbComplexRegex.Append("\.")
        sbComplexRegex.Append(sbBasicColumnReg2.ToString)
        sbComplexRegex.Append("|")

        sbComplexRegex.Append(sbFullColumnReg2.ToString)
        sbComplexRegex.Append("|")

        ' The bare-name alternative matches any word, including function names. "SUM([Amount])"
        ' therefore yields two matches, "SUM" and "[Amount]"; the parentheses match nothing.
        sbComplexRegex.Append(sbBasicColumnReg2.ToString)

        sbComplexRegex.Append(")")

        Return sbComplexRegex.ToString

    End Function

    ''' <summary>
    ''' A shorter form: a bracketed name or a whole word.
    ''' </summary>
    Private Shared Function GenerateColumnNamesFromExpressionRegExSimple() As String

        Dim sbComplexRegEx As Text.StringBuilder = New Text.StringBuilder

        sbComplexRegEx.Append("\[")
        sbComplexRegEx.Append(".*")
        ' ".*" followed by "?" makes a lazy ".*?", so the bracket alternative stops at the first
        ' "]". "[A]+[B]" gives "[A]" and "[B]" rather than one match spanning both. The "\b" on
        ' each side keeps "\w{1,}" to whole words.
        sbComplexRegEx.Append("?")
        sbComplexRegEx.Append("\]")
        sbComplexRegEx.Append("|")
        sbComplexRegEx.Append("\b")
        sbComplexRegEx.Append("\w{1,}")
        sbComplexRegEx.Append("\b")

        Return sbComplexRegEx.ToString

    End Function

    ''' <summary>
    ''' Splits a constraint-conflict error message into the pieces named statementtype,
    ''' constrainttype, constraintname, databasename, tablename and columnname. For The INSERT
    ''' statement conflicted with the CHECK constraint "CK_Age". The conflict occurred in database
    ''' "Shop", table "dbo.People", column 'Age'. these read INSERT, CHECK, CK_Age, Shop, dbo.People
    ''' and Age.
    ''' </summary>
    Private Shared Function GenerateCheckConstraintMessageRegEx() As String

        Dim sbComplexMessageRegEx As Text.StringBuilder = New Text.StringBuilder

        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "The "))
        sbComplexMessageRegEx.Append("*")
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("statementtype", ".*"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, " statement conflicted with "))
        ' "(the )*" lets the word before the constraint type be present or absent.
        sbComplexMessageRegEx.Append("(")
        sbComplexMessageRegEx.Append("the ")
        sbComplexMessageRegEx.Append(")")
        sbComplexMessageRegEx.Append("*")
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("constrainttype", ".*"))
        ' Each ['"] class accepts either a single or a double quote, so names quoted either way
        ' are captured.
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, " constraint ['""]"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("constraintname", ".*"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "['""]\. The conflict occurred in database ['""]"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("databasename", ".*"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "['""]\, table ['""]"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("tablename", ".*"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "['""]\, column ['""]"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("columnname", ".*"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "['""]"))

        Return sbComplexMessageRegEx.ToString
    End Function

    ''' <summary>
    ''' For "Cannot insert duplicate key row in object 'dbo.T' with unique index 'IX_Code'."
    ''' tablename reads dbo.T and constraintname reads IX_Code.
    ''' </summary>
    Private Shared Function GenerateUniqueIndexMessageRegEx() As String

        Dim sbComplexMessageRegEx As Text.StringBuilder = New Text.StringBuilder

        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "Cannot insert duplicate key row in object '"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("tablename", ".*"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "' with unique index '"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("constraintname", ".*"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "'."))

        Return sbComplexMessageRegEx.ToString
    End Function

    ''' <summary>
    ''' The pattern stops after "', table '", so only columnname is captured and the rest of the
    ''' message is ignored. "Cannot insert the value NULL into column 'Name', table 'Shop.dbo.T';
    ''' ..." yields Name.
    ''' </summary>
    Private Shared Function GenerateNullColumnMessageRegEx() As String

        Dim sbComplexMessageRegEx As Text.StringBuilder = New Text.StringBuilder

        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "Cannot insert the value NULL into column '"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("columnname", ".*"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "', table '"))

        Return sbComplexMessageRegEx.ToString
    End Function

    Private Shared Function GenerateDuplicateKeyMessageRegEx() As String

        Dim sbComplexMessageRegEx As Text.StringBuilder = New Text.StringBuilder

        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "Violation of "))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("constrainttype", ".*"))
        ' The literal " constraint '" sits in a plain unnamed group between the two named pieces.
        ' For "Violation of PRIMARY KEY constraint 'PK_T'. Cannot insert duplicate key in object
        ' 'dbo.T'." constrainttype reads "PRIMARY KEY", constraintname PK_T and tablename dbo.T.
        sbComplexMessageRegEx.Append("(")
        sbComplexMessageRegEx.Append(" constraint '")
        sbComplexMessageRegEx.Append(")")
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("constraintname", ".*"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "'. Cannot insert duplicate key in object '"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode("tablename", ".*"))
        sbComplexMessageRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "'."))

        Return sbComplexMessageRegEx.ToString
    End Function

    Private Shared Function GenerateDBObjectNameRegEx() As String

        Dim sbComplexDBObjectNameRegEx As Text.StringBuilder = New Text.StringBuilder

        ' Anchored at both ends, so the whole value must fit. Each bracket is optional
        ' independently of the other. Only letters, digits, underscore, space and ? \ / ( ) & %
        ' are allowed, so "[My Table (old)]" matches while "a.b" fails on the dot. Empty input
        ' also matches, because every part is optional.
        sbComplexDBObjectNameRegEx.Append("^")
        sbComplexDBObjectNameRegEx.Append("\[{0,1}")
        sbComplexDBObjectNameRegEx.Append("[A-Za-z0-9_ ?\\/()&%]*")
        sbComplexDBObjectNameRegEx.Append("\]{0,1}")
        sbComplexDBObjectNameRegEx.Append("$")

        Return sbComplexDBObjectNameRegEx.ToString
    End Function

End Class

''' <summary>
''' This class acts as a namespace to hold the regular expressions used for system processing
''' </summary>
''' <remarks></remarks>
Public Class TorbeRelRegExLibrary
    ''' <summary>
    ''' Each field caches the Regex its property builds on first read and returns it on every later
    ''' read.
    ''' </summary>
    Private Shared m_PathSplitRegex As Text.RegularExpressions.Regex = Nothing
    Private Shared m_TxtToolsErrorRegex As Text.RegularExpressions.Regex = Nothing
#Region "Public Properties"

    Public Shared ReadOnly Property PathSplitRegex As Text.RegularExpressions.Regex
        Get
            If (m_PathSplitRegex Is Nothing) Then
                ' A quoted segment is taken whole even when it contains ";"; otherwise a match is
                ' a run of characters up to the next ";". Both alternatives fill group "path". For
                ' "C:\a;b";D:\c the matches give C:\a;b and D:\c, and the separating ";" is never
                ' part of a match.
                m_PathSplitRegex = FENSALIXRegExUtils.CreateRegExObject("""(?<path>[^""]+)""|(?<path>[^;]+)", True)
            End If

            Return m_PathSplitRegex
        End Get
    End Property

    Public Shared ReadOnly Property TxtToolsErrorRegex As Text.RegularExpressions.Regex
        Get
            If m_TxtToolsErrorRegex Is Nothing Then
                ' The inner text of a faultstring element lands in group ErrorMessage, and [^>]*
                ' skips attributes on either tag. ".*" is greedy, so with two faultstring elements
                ' on one line the capture runs to the last closing tag.
                m_TxtToolsErrorRegex = FENSALIXRegExUtils.CreateRegExObject("<faultstring[^>]*>(?<ErrorMessage>.*)</faultstring[^>]*>", True)
            End If

            Return m_TxtToolsErrorRegex
        End Get
    End Property

#End Region

End Class

''' <summary>
''' This class acts as a namespace to hold the regular expressions used for validation
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXValidationRegExLibrary

    ''' <summary>
    ''' Each field caches the Regex its property builds on first read, shared by all callers.
    ''' </summary>
    Private Shared m_EmailAddressRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_URLPrefixRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_PhoneRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_MobPhoneRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_URLRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_InvalidURLRegEx As Text.RegularExpressions.Regex = Nothing

#Region "Public Properties"

    Public Shared ReadOnly Property EmailAddressRegEx As Text.RegularExpressions.Regex
        Get
            If (m_EmailAddressRegEx Is Nothing) Then
                m_EmailAddressRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateEmailAddressRegEx, True)
            End If

            Return m_EmailAddressRegEx
        End Get
    End Property

    Public Shared ReadOnly Property URLPrefixRegEx As Text.RegularExpressions.Regex
        Get
            If (m_URLPrefixRegEx Is Nothing) Then
                m_URLPrefixRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateURLPrefixRegEx, False)
            End If

            Return m_URLPrefixRegEx
        End Get
    End Property

    Public Shared ReadOnly Property PhoneRegEx As Text.RegularExpressions.Regex
        Get
            If (m_PhoneRegEx Is Nothing) Then
                ' The prefix is "+44", "44" or "0", followed by 9 or 10 digits. Each digit may be
                ' preceded by one whitespace character, and one trailing whitespace is allowed.
                ' "01234 567890" is "0" plus ten digits.
                m_PhoneRegEx = FENSALIXRegExUtils.CreateRegExObject("^(\+{0,1}44|0){1,1}(\s{0,1}\d){9,10}\s{0,1}$", False)
            End If

            Return m_PhoneRegEx
        End Get
    End Property

    Public Shared ReadOnly Property MobilePhoneRegEx As Text.RegularExpressions.Regex
        Get
            If (m_MobPhoneRegEx Is Nothing) Then
                ' No spaces are allowed. "07", "00447" or "+447" must be followed by exactly 9
                ' digits, and "08", "003538" or "+3538" by 8 or 9, so "07123456789" matches.
                m_MobPhoneRegEx = FENSALIXRegExUtils.CreateRegExObject("^((07|00447|\+447)\d{9}|(08|003538|\+3538)\d{8,9})$", False)
            End If

            Return m_MobPhoneRegEx
        End Get
    End Property

    Public Shared ReadOnly Property URLRegEx As Text.RegularExpressions.Regex
        Get
            If (m_URLRegEx Is Nothing) Then
                m_URLRegEx = FENSALIXRegExUtils.CreateRegExObject("^[\w\-_]+(\.[\w\-_]+)+([\w\-\.,@?^=%&amp;:/~\+#]*[\w\-\@?^=%&amp;/~\+#])?$", True)
            End If

            Return m_URLRegEx
        End Get
    End Property

    Public Shared ReadOnly Property InvalidURLRegEx As Text.RegularExpressions.Regex
        Get
            If (m_InvalidURLRegEx Is Nothing) Then
                ' A match here marks a value as containing one of the forms built by
                ' GenerateInvalidURLRegEx.
                m_InvalidURLRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateInvalidURLRegEx, True)
            End If

            Return m_InvalidURLRegEx
        End Get
    End Property

#End Region

    Private Shared Function GenerateEmailAddressRegEx() As String

        'It will be quite a complicated regular expression in order to cover the vast majority
        'of email addresses. There will be lots of variables set just to clarify the reasons
        'behind each element of the expression

        ' Now build the complex regex
        Dim sbEmailAddressRegEx As New Text.StringBuilder

        ' The local part is a run of allowed characters followed by any number of "." plus another
        ' run. Dots appear only between runs, so "a.b" fits. The pattern has no anchors, so a
        ' match may cover only part of the input.
        sbEmailAddressRegEx.Append("[a-z0-9!#$%&'*+/=?^_`{\|}~-]+")
        sbEmailAddressRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "\.[a-z0-9!#$%&'*+/=?^_`{\|}~-]+"))
        sbEmailAddressRegEx.Append("*")
        sbEmailAddressRegEx.Append("@")
        ' The domain is one or more labels, each followed by ".", that start and end with a letter
        ' or digit and may contain hyphens, then a final label of the same form.
        ' "mail.example.com" is "mail.", "example." and "com".
        sbEmailAddressRegEx.Append("(")
        sbEmailAddressRegEx.Append("?:")
        sbEmailAddressRegEx.Append("[a-z0-9]")
        sbEmailAddressRegEx.Append("(")
        sbEmailAddressRegEx.Append("?:")
        sbEmailAddressRegEx.Append("[a-z0-9-]*")
        sbEmailAddressRegEx.Append("[a-z0-9]")
        sbEmailAddressRegEx.Append(")")
        sbEmailAddressRegEx.Append("?")
        sbEmailAddressRegEx.Append("\.")
        sbEmailAddressRegEx.Append(")")
        sbEmailAddressRegEx.Append("+")
        sbEmailAddressRegEx.Append("[a-z0-9]")
        sbEmailAddressRegEx.Append(FENSALIXRegExUtils.GenerateSimpleRegExGroupCode(Nothing, "[a-z0-9-]*[a-z0-9]"))
        sbEmailAddressRegEx.Append("?")

        Return sbEmailAddressRegEx.ToString
    End Function

    Private Shared Function GenerateURLPrefixRegEx() As String
        ' Check to see whether the value contains a protocol in the form [word]://
        Dim sbURL As New Text.StringBuilder

        sbURL.Append("^")
        sbURL.Append("[A-Za-z]+")
        sbURL.Append("://")

        Return sbURL.ToString()
    End Function

    Private Shared Function GenerateInvalidURLRegEx() As String

        Dim sbInvalidURL As New Text.StringBuilder

        ' The lookbehind "(?<!/.*)" lets a "~" match only when no "/" appears earlier on the line.
        ' "~user/x" matches, but "x/~user" does not.
        sbInvalidURL.Append("(")
        sbInvalidURL.Append("(")
        sbInvalidURL.Append("?<!")
        sbInvalidURL.Append("/.*")
        sbInvalidURL.Append(")")
        sbInvalidURL.Append("~")
        sbInvalidURL.Append(")")
        sbInvalidURL.Append("|")
        ' Two dots in a row match anywhere, e.g. "a/../b".
        sbInvalidURL.Append("(\.\.)")
        sbInvalidURL.Append("|")
        ' A "%" matches only when no digit follows it, so "a%20b" gives no match while "a%zz"
        ' does.
        sbInvalidURL.Append("(")
        sbInvalidURL.Append("%")
        sbInvalidURL.Append("(")
        sbInvalidURL.Append("?!")
        sbInvalidURL.Append("[0-9]+")
        sbInvalidURL.Append(")")
        sbInvalidURL.Append(")")

        Return sbInvalidURL.ToString()
    End Function

End Class

''' <summary>
''' This class acts as a namespace to hold the regular expressions used for XML-related processing
''' </summary>
''' <remarks></remarks>
Public Class CCCXMLRegExLibrary

    ''' <summary>
    ''' Each field caches the Regex its property builds on first read, shared by all callers.
    ''' </summary>
    Private Shared m_OpeningBODYTagRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_ClosingBODYTagRegEx As Text.RegularExpressions.Regex = Nothing
    Private Shared m_XMLTextRegEx As Text.RegularExpressions.Regex = Nothing

#Region "Public Properties"

    Public Shared ReadOnly Property OpeningBODYTagRegEx As Text.RegularExpressions.Regex
        Get
            If (m_OpeningBODYTagRegEx Is Nothing) Then
                ' A literal tag, so attributes or extra spaces inside it stop the match.
                m_OpeningBODYTagRegEx = FENSALIXRegExUtils.CreateRegExObject("<w:body>", True)
            End If

            Return m_OpeningBODYTagRegEx
        End Get
    End Property

    Public Shared ReadOnly Property ClosingBODYTagRegEx As Text.RegularExpressions.Regex
        Get
            If (m_ClosingBODYTagRegEx Is Nothing) Then
                m_ClosingBODYTagRegEx = FENSALIXRegExUtils.CreateRegExObject("</w:body>", True)
            End If

            Return m_ClosingBODYTagRegEx
        End Get
    End Property

    Public Shared ReadOnly Property XMLTextRegEx As Text.RegularExpressions.Regex
        Get
            If (m_XMLTextRegEx Is Nothing) Then
                ' Built from GenerateXMLTextRegEx; every match is markup or a line break rather
                ' than document text.
                m_XMLTextRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateXMLTextRegEx, False)
            End If

            Return m_XMLTextRegEx
        End Get
    End Property

#End Region

    Private Shared Function GenerateXMLTextRegEx() As String
        ' This regular expression is designed to extract the XML text portion of a string of XML that
        ' represents portions of a word document. It will either match another (nested) tag, if not, any
        ' carriage return / linefeed characters substituted with spaces.
        Dim sbRegEx As New Text.StringBuilder

        ' "<[^>]*>" matches any tag, attributes included, up to the first ">".
        sbRegEx.Append("<")
        sbRegEx.Append("[^>]*")
        sbRegEx.Append(">")
        sbRegEx.Append("|")
        ' The two-character breaks are listed before "\n" and "\r", so a pair is consumed as one
        ' match. In "<w:t>Hi</w:t>" followed by CR LF, the matches are "<w:t>", "</w:t>" and the
        ' CR LF pair, leaving "Hi" as the only text outside them.
        sbRegEx.Append("\n\r")
        sbRegEx.Append("|")
        sbRegEx.Append("\r\n")
        sbRegEx.Append("|")
        sbRegEx.Append("\n")
        sbRegEx.Append("|")
        sbRegEx.Append("\r")

        Return sbRegEx.ToString()
    End Function

End Class
