Option Strict Off
Option Explicit On
Option Infer Off

''' <summary>
''' The debugger steps over the code in this class instead of stopping inside it.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_SystemUserDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_SystemUserRow, FENSALIX_SystemUserDataTableAdapter)
    
    ''' <summary>
    ''' Each field caches a reference to one column of this table. InitClass fills them, and
    ''' InitVars or the FindColumn getters refresh them.
    ''' </summary>
    Private columnCountOfPermissionGroups As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds the String column CreatedBy, which InitClass caps at 50 characters and marks
    ''' DBIsRequired False. Its getter can replace this reference through FindColumn, so the field
    ''' may point to a different column object after construction than the one InitClass created.
    ''' </summary>
    Private columnCreatedBy As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds the Date column CreatedDate, which is not required. It has no MaxLength because it is
    ''' not a string column, and ColumnType 1 is set on it in both InitClass and InitVars.
    ''' </summary>
    Private columnCreatedDate As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds DBSuffix, a String column capped at 20 characters. That is the smallest MaxLength of
    ''' any column in this table, so it is the first to reject a value when limits are compared.
    ''' </summary>
    Private columnDBSuffix As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds EmailAddress, a String column capped at 100 characters. Nothing in this class checks
    ''' the format of the text, so any string of up to 100 characters is accepted.
    ''' </summary>
    Private columnEmailAddress As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds the Integer column FailedLoginAttempts, marked DBIsRequired True. Its getter returns
    ''' this field with no FindColumn lookup, so only InitClass and InitVars decide what the getter
    ''' hands out.
    ''' </summary>
    Private columnFailedLoginAttempts As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds FirstNames, a String column capped at 50 characters and not required. FirstNames and
    ''' Surname are the only non-required columns whose getters return the field directly, with no
    ''' FindColumn lookup.
    ''' </summary>
    Private columnFirstNames As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds the Boolean column ForceChangePassword, marked DBIsRequired True. Like every other
    ''' column marked DBIsRequired True, it is read through a getter that returns this field
    ''' directly.
    ''' </summary>
    Private columnForceChangePassword As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds the Boolean column HasDashboard. It is not required, and it carries ColumnType 5, a
    ''' value that only CountOfPermissionGroups shares; every other column carries ColumnType 1.
    ''' </summary>
    Private columnHasDashboard As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds HTMLSignature, a String column that InitClass gives no MaxLength. PlainTextSignature
    ''' and RTFSignature are the other two string columns left without a length cap.
    ''' </summary>
    Private columnHTMLSignature As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds the Boolean column IsFixed, marked DBIsRequired True and read through a getter that
    ''' returns this field directly.
    ''' </summary>
    Private columnIsFixed As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds the Boolean column IsLockedOut, marked DBIsRequired True and read through a getter
    ''' that returns this field directly.
    ''' </summary>
    Private columnIsLockedOut As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds LastLogOnTime, a Date column that is not required. Its getter re-resolves the field by
    ''' name through FindColumn when the field is Nothing or belongs to another table.
    ''' </summary>
    Private columnLastLogOnTime As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds LastModifiedBy, a String column capped at 50 characters, the same limit as CreatedBy.
    ''' </summary>
    Private columnLastModifiedBy As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds LastModifiedDate, a Date column that is not required. It is one of four Date columns
    ''' in the table.
    ''' </summary>
    Private columnLastModifiedDate As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds Password, a String column capped at 500 characters, the largest MaxLength set on any
    ''' column here. It is marked DBIsRequired False, while PasswordEncryptionFormat is marked True.
    ''' </summary>
    Private columnPassword As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds the Integer column PasswordEncryptionFormat, marked DBIsRequired True. Its getter
    ''' returns this field directly.
    ''' </summary>
    Private columnPasswordEncryptionFormat As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds PasswordModifiedDate, a Date column that is not required. Its getter uses the
    ''' FindColumn fallback.
    ''' </summary>
    Private columnPasswordModifiedDate As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds PlainTextSignature, a String column with no MaxLength set in InitClass.
    ''' </summary>
    Private columnPlainTextSignature As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds RTFSignature, a String column with no MaxLength set in InitClass.
    ''' </summary>
    Private columnRTFSignature As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds the Boolean column ShowCheckBoxesOnCriteriaListPickersInWeb, marked DBIsRequired True.
    ''' The same column name string appears in InitClass and in the InitVars lookup, and the two
    ''' must match for InitVars to find the column.
    ''' </summary>
    Private columnShowCheckBoxesOnCriteriaListPickersInWeb As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds Surname, a String column capped at 50 characters and not required. Its getter returns
    ''' this field directly.
    ''' </summary>
    Private columnSurname As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds SystemUserID, the Guid column that forms the table's only key. It is the only column
    ''' given AllowDBNull False, and FindBySystemUserID searches on it.
    ''' </summary>
    Private columnSystemUserID As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds UserDefined1, a String column capped at 255 characters and not required. UserDefined2
    ''' to UserDefined10 below have the same type, cap and flags, and differ only in name and
    ''' DataSourceColumnID.
    ''' </summary>
    Private columnUserDefined1 As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds UserDefined10. InitClass adds it straight after UserDefined1 and before UserDefined2,
    ''' so it is not last in the UserDefined group when Columns is walked by position.
    ''' </summary>
    Private columnUserDefined10 As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds UserDefined2, with the same 255-character cap and flags as UserDefined1.
    ''' </summary>
    Private columnUserDefined2 As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds UserDefined3, with the same settings as the other UserDefined columns.
    ''' </summary>
    Private columnUserDefined3 As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds UserDefined4, with the same settings as the other UserDefined columns.
    ''' </summary>
    Private columnUserDefined4 As FENSALIXDataColumn
    
    Private columnUserDefined5 As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds UserDefined6. Like each UserDefined column, its getter falls back to FindColumn.
    ''' </summary>
    Private columnUserDefined6 As FENSALIXDataColumn
    
    Private columnUserDefined7 As FENSALIXDataColumn
    
    Private columnUserDefined8 As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds UserDefined9, the last UserDefined column added in InitClass.
    ''' </summary>
    Private columnUserDefined9 As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds UserName, a String column capped at 50 characters and marked DBIsRequired True. Its
    ''' getter returns this field directly, and the column takes no part in any constraint.
    ''' </summary>
    Private columnUserName As FENSALIXDataColumn
    
    ''' <summary>
    ''' Holds UserTenantID, an Integer column that is not required. It is the last column InitClass
    ''' adds, just before the key constraint.
    ''' </summary>
    Private columnUserTenantID As FENSALIXDataColumn
    
    Protected Overrides Sub OnColumnChanged(e As System.Data.DataColumnChangeEventArgs)
        ' Every column change goes to the base handling unchanged.
        MyBase.OnColumnChanged(e)
    End Sub
    
    Friend Sub New()
        ' The table name passed here also forms the primary key constraint name,
        ' "PK_FENSALIX_SystemUser", in InitClass. Friend means only code in this assembly can
        ' create the table.
        MyBase.New("FENSALIX_SystemUser")
        ' InitClass builds all columns and the key before the constructor returns, so the column
        ' fields are filled for any caller.
        Me.InitClass
    End Sub
    
    ''' <summary>
    ''' A new Guid is built on each call, but always with the same value. Callers should compare it
    ''' by value.
    ''' </summary>
    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            ' The literal is parsed into a new Guid on each read, so reading it twice gives two
            ' equal values. Compare them with = or Equals. It differs from every
            ' DataSourceColumnID and every Link Guid in this class.
            Return New System.Guid("10c67475-9a5e-4128-9607-25d098eefe6e")
        End Get
    End Property
    
    ''' <summary>
    ''' InitVars reads columnCountOfPermissionGroups directly in its guard. When this getter swaps
    ''' in a column that belongs to this table, a later InitVars call sees the guard satisfied and
    ''' skips refreshing all the other fields.
    ''' </summary>
    Public ReadOnly Property CountOfPermissionGroupsColumn() As FENSALIXDataColumn
        Get
            ' The cached column is looked up again by name when the field is empty or points to a
            ' column whose Table is a different instance. A reference taken from another table is
            ' therefore never handed out. The same pattern repeats in every getter that calls
            ' FindColumn.
            If (Me.columnCountOfPermissionGroups Is Nothing OrElse Not (Me.columnCountOfPermissionGroups.Table Is Me)) Then
                ' FindColumn gets the column name and True. The CType cast passes a Nothing result
                ' through as Nothing, which leaves the field empty, so the next read of this
                ' property tries the lookup again.
                Me.columnCountOfPermissionGroups = CType(Me.FindColumn("CountOfPermissionGroups", true),FENSALIXDataColumn)
            End If
            Return Me.columnCountOfPermissionGroups
        End Get
    End Property
    
    ''' <summary>
    ''' After the constructor, columnCreatedBy is the column that InitClass added to this table. The
    ''' check below is therefore False and the cached field is returned with no lookup.
    ''' </summary>
    Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
        Get
            If (Me.columnCreatedBy Is Nothing OrElse Not (Me.columnCreatedBy.Table Is Me)) Then
                ' When this lookup runs, the new reference replaces the cached one. Later reads
                ' return it directly for as long as its Table stays this table.
                Me.columnCreatedBy = CType(Me.FindColumn("CreatedBy", true),FENSALIXDataColumn)
            End If
            Return Me.columnCreatedBy
        End Get
    End Property
    
    ''' <summary>
    ''' Follows the same check-then-lookup pattern as CreatedByColumn. A Nothing result from
    ''' FindColumn makes every later read repeat the lookup.
    ''' </summary>
    Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
        Get
            If (Me.columnCreatedDate Is Nothing OrElse Not (Me.columnCreatedDate.Table Is Me)) Then
                Me.columnCreatedDate = CType(Me.FindColumn("CreatedDate", true),FENSALIXDataColumn)
            End If
            Return Me.columnCreatedDate
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the DBSuffix column, re-resolved by name when the cached reference is empty or
    ''' belongs to another table. The 20-character cap set in InitClass belongs to the column object
    ''' itself.
    ''' </summary>
    Public ReadOnly Property DBSuffixColumn() As FENSALIXDataColumn
        Get
            If (Me.columnDBSuffix Is Nothing OrElse Not (Me.columnDBSuffix.Table Is Me)) Then
                Me.columnDBSuffix = CType(Me.FindColumn("DBSuffix", true),FENSALIXDataColumn)
            End If
            Return Me.columnDBSuffix
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the EmailAddress column, using the same fallback as the other FindColumn getters.
    ''' </summary>
    Public ReadOnly Property EmailAddressColumn() As FENSALIXDataColumn
        Get
            If (Me.columnEmailAddress Is Nothing OrElse Not (Me.columnEmailAddress.Table Is Me)) Then
                Me.columnEmailAddress = CType(Me.FindColumn("EmailAddress", true),FENSALIXDataColumn)
            End If
            Return Me.columnEmailAddress
        End Get
    End Property
    
    Public ReadOnly Property FailedLoginAttemptsColumn() As FENSALIXDataColumn
        Get
            ' This getter returns the field exactly as InitClass or InitVars left it, with no
            ' lookup by name. It can differ from what Columns holds under this name, unlike the
            ' getters that call FindColumn.
            Return Me.columnFailedLoginAttempts
        End Get
    End Property
    
    ''' <summary>
    ''' Returns columnFirstNames as it stands. After an InitVars run that found no FirstNames in
    ''' Columns, this returns Nothing until a later InitVars run finds the column again.
    ''' </summary>
    Public ReadOnly Property FirstNamesColumn() As FENSALIXDataColumn
        Get
            Return Me.columnFirstNames
        End Get
    End Property
    
    ''' <summary>
    ''' A direct getter, like the one for FailedLoginAttempts. It can return a column that is no
    ''' longer in this table, because there is no Table check here.
    ''' </summary>
    Public ReadOnly Property ForceChangePasswordColumn() As FENSALIXDataColumn
        Get
            Return Me.columnForceChangePassword
        End Get
    End Property
    
    ''' <summary>
    ''' Uses the FindColumn fallback even though HasDashboard shares its unusual ColumnType 5 with
    ''' CountOfPermissionGroups. ColumnType plays no part in how the getter finds the column.
    ''' </summary>
    Public ReadOnly Property HasDashboardColumn() As FENSALIXDataColumn
        Get
            If (Me.columnHasDashboard Is Nothing OrElse Not (Me.columnHasDashboard.Table Is Me)) Then
                Me.columnHasDashboard = CType(Me.FindColumn("HasDashboard", true),FENSALIXDataColumn)
            End If
            Return Me.columnHasDashboard
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the HTMLSignature column, with the same fallback as the other FindColumn getters.
    ''' </summary>
    Public ReadOnly Property HTMLSignatureColumn() As FENSALIXDataColumn
        Get
            If (Me.columnHTMLSignature Is Nothing OrElse Not (Me.columnHTMLSignature.Table Is Me)) Then
                Me.columnHTMLSignature = CType(Me.FindColumn("HTMLSignature", true),FENSALIXDataColumn)
            End If
            Return Me.columnHTMLSignature
        End Get
    End Property
    
    ''' <summary>
    ''' A direct getter. What it returns changes only when InitClass or InitVars assigns
    ''' columnIsFixed.
    ''' </summary>
    Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsFixed
        End Get
    End Property
    
    ''' <summary>
    ''' A direct getter with no Nothing check. It returns Nothing after an InitVars run that did not
    ''' find IsLockedOut in Columns.
    ''' </summary>
    Public ReadOnly Property IsLockedOutColumn() As FENSALIXDataColumn
        Get
            Return Me.columnIsLockedOut
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the LastLogOnTime column, re-resolved by name when needed.
    ''' </summary>
    Public ReadOnly Property LastLogOnTimeColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLastLogOnTime Is Nothing OrElse Not (Me.columnLastLogOnTime.Table Is Me)) Then
                Me.columnLastLogOnTime = CType(Me.FindColumn("LastLogOnTime", true),FENSALIXDataColumn)
            End If
            Return Me.columnLastLogOnTime
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the LastModifiedBy column, re-resolved by name when needed.
    ''' </summary>
    Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedBy Is Nothing OrElse Not (Me.columnLastModifiedBy.Table Is Me)) Then
                Me.columnLastModifiedBy = CType(Me.FindColumn("LastModifiedBy", true),FENSALIXDataColumn)
            End If
            Return Me.columnLastModifiedBy
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the LastModifiedDate column, re-resolved by name when needed.
    ''' </summary>
    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing OrElse Not (Me.columnLastModifiedDate.Table Is Me)) Then
                Me.columnLastModifiedDate = CType(Me.FindColumn("LastModifiedDate", true),FENSALIXDataColumn)
            End If
            Return Me.columnLastModifiedDate
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the Password column, re-resolved by name when needed. The 500-character cap travels
    ''' with the column object, not with this getter.
    ''' </summary>
    Public ReadOnly Property PasswordColumn() As FENSALIXDataColumn
        Get
            If (Me.columnPassword Is Nothing OrElse Not (Me.columnPassword.Table Is Me)) Then
                Me.columnPassword = CType(Me.FindColumn("Password", true),FENSALIXDataColumn)
            End If
            Return Me.columnPassword
        End Get
    End Property
    
    ''' <summary>
    ''' A direct getter, like the one for every other column marked DBIsRequired True.
    ''' </summary>
    Public ReadOnly Property PasswordEncryptionFormatColumn() As FENSALIXDataColumn
        Get
            Return Me.columnPasswordEncryptionFormat
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the PasswordModifiedDate column, re-resolved by name when needed.
    ''' </summary>
    Public ReadOnly Property PasswordModifiedDateColumn() As FENSALIXDataColumn
        Get
            If (Me.columnPasswordModifiedDate Is Nothing OrElse Not (Me.columnPasswordModifiedDate.Table Is Me)) Then
                Me.columnPasswordModifiedDate = CType(Me.FindColumn("PasswordModifiedDate", true),FENSALIXDataColumn)
            End If
            Return Me.columnPasswordModifiedDate
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the PlainTextSignature column, re-resolved by name when needed.
    ''' </summary>
    Public ReadOnly Property PlainTextSignatureColumn() As FENSALIXDataColumn
        Get
            If (Me.columnPlainTextSignature Is Nothing OrElse Not (Me.columnPlainTextSignature.Table Is Me)) Then
                Me.columnPlainTextSignature = CType(Me.FindColumn("PlainTextSignature", true),FENSALIXDataColumn)
            End If
            Return Me.columnPlainTextSignature
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the RTFSignature column, re-resolved by name when needed.
    ''' </summary>
    Public ReadOnly Property RTFSignatureColumn() As FENSALIXDataColumn
        Get
            If (Me.columnRTFSignature Is Nothing OrElse Not (Me.columnRTFSignature.Table Is Me)) Then
                Me.columnRTFSignature = CType(Me.FindColumn("RTFSignature", true),FENSALIXDataColumn)
            End If
            Return Me.columnRTFSignature
        End Get
    End Property
    
    ''' <summary>
    ''' A direct getter. It returns whatever columnShowCheckBoxesOnCriteriaListPickersInWeb holds,
    ''' including Nothing after an InitVars run that could not find the name.
    ''' </summary>
    Public ReadOnly Property ShowCheckBoxesOnCriteriaListPickersInWebColumn() As FENSALIXDataColumn
        Get
            Return Me.columnShowCheckBoxesOnCriteriaListPickersInWeb
        End Get
    End Property
    
    ''' <summary>
    ''' A direct getter. Surname and FirstNames are the only non-required columns read this way.
    ''' </summary>
    Public ReadOnly Property SurnameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnSurname
        End Get
    End Property
    
    ''' <summary>
    ''' A direct getter for the key column. The unique constraint built in InitClass holds this same
    ''' column object, so this getter and the constraint refer to one column until InitVars
    ''' reassigns the field.
    ''' </summary>
    Public ReadOnly Property SystemUserIDColumn() As FENSALIXDataColumn
        Get
            Return Me.columnSystemUserID
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the UserDefined1 column, re-resolved by name when needed. Each UserDefined getter
    ''' from here on follows the same pattern with its own name string.
    ''' </summary>
    Public ReadOnly Property UserDefined1Column() As FENSALIXDataColumn
        Get
            If (Me.columnUserDefined1 Is Nothing OrElse Not (Me.columnUserDefined1.Table Is Me)) Then
                Me.columnUserDefined1 = CType(Me.FindColumn("UserDefined1", true),FENSALIXDataColumn)
            End If
            Return Me.columnUserDefined1
        End Get
    End Property
    
    ''' <summary>
    ''' The lookup name here is "UserDefined10"; the Columns lookup InitVars uses for this field
    ''' goes by the same name.
    ''' </summary>
    Public ReadOnly Property UserDefined10Column() As FENSALIXDataColumn
        Get
            If (Me.columnUserDefined10 Is Nothing OrElse Not (Me.columnUserDefined10.Table Is Me)) Then
                Me.columnUserDefined10 = CType(Me.FindColumn("UserDefined10", true),FENSALIXDataColumn)
            End If
            Return Me.columnUserDefined10
        End Get
    End Property
    
    Public ReadOnly Property UserDefined2Column() As FENSALIXDataColumn
        Get
            If (Me.columnUserDefined2 Is Nothing OrElse Not (Me.columnUserDefined2.Table Is Me)) Then
                Me.columnUserDefined2 = CType(Me.FindColumn("UserDefined2", true),FENSALIXDataColumn)
            End If
            Return Me.columnUserDefined2
        End Get
    End Property
    
    Public ReadOnly Property UserDefined3Column() As FENSALIXDataColumn
        Get
            If (Me.columnUserDefined3 Is Nothing OrElse Not (Me.columnUserDefined3.Table Is Me)) Then
                Me.columnUserDefined3 = CType(Me.FindColumn("UserDefined3", true),FENSALIXDataColumn)
            End If
            Return Me.columnUserDefined3
        End Get
    End Property
    
    Public ReadOnly Property UserDefined4Column() As FENSALIXDataColumn
        Get
            If (Me.columnUserDefined4 Is Nothing OrElse Not (Me.columnUserDefined4.Table Is Me)) Then
                Me.columnUserDefined4 = CType(Me.FindColumn("UserDefined4", true),FENSALIXDataColumn)
            End If
            Return Me.columnUserDefined4
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the UserDefined5 column, re-resolved by name when needed.
    ''' </summary>
    Public ReadOnly Property UserDefined5Column() As FENSALIXDataColumn
        Get
            If (Me.columnUserDefined5 Is Nothing OrElse Not (Me.columnUserDefined5.Table Is Me)) Then
                Me.columnUserDefined5 = CType(Me.FindColumn("UserDefined5", true),FENSALIXDataColumn)
            End If
            Return Me.columnUserDefined5
        End Get
    End Property
    
    Public ReadOnly Property UserDefined6Column() As FENSALIXDataColumn
        Get
            If (Me.columnUserDefined6 Is Nothing OrElse Not (Me.columnUserDefined6.Table Is Me)) Then
                Me.columnUserDefined6 = CType(Me.FindColumn("UserDefined6", true),FENSALIXDataColumn)
            End If
            Return Me.columnUserDefined6
        End Get
    End Property
    
    Public ReadOnly Property UserDefined7Column() As FENSALIXDataColumn
        Get
            If (Me.columnUserDefined7 Is Nothing OrElse Not (Me.columnUserDefined7.Table Is Me)) Then
                Me.columnUserDefined7 = CType(Me.FindColumn("UserDefined7", true),FENSALIXDataColumn)
            End If
            Return Me.columnUserDefined7
        End Get
    End Property
    
    Public ReadOnly Property UserDefined8Column() As FENSALIXDataColumn
        Get
            If (Me.columnUserDefined8 Is Nothing OrElse Not (Me.columnUserDefined8.Table Is Me)) Then
                Me.columnUserDefined8 = CType(Me.FindColumn("UserDefined8", true),FENSALIXDataColumn)
            End If
            Return Me.columnUserDefined8
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the UserDefined9 column, re-resolved by name when needed.
    ''' </summary>
    Public ReadOnly Property UserDefined9Column() As FENSALIXDataColumn
        Get
            If (Me.columnUserDefined9 Is Nothing OrElse Not (Me.columnUserDefined9.Table Is Me)) Then
                Me.columnUserDefined9 = CType(Me.FindColumn("UserDefined9", true),FENSALIXDataColumn)
            End If
            Return Me.columnUserDefined9
        End Get
    End Property
    
    ''' <summary>
    ''' A direct getter. UserName is required but not unique, so this column is not suited to
    ''' finding a single row.
    ''' </summary>
    Public ReadOnly Property UserNameColumn() As FENSALIXDataColumn
        Get
            Return Me.columnUserName
        End Get
    End Property
    
    ''' <summary>
    ''' Returns the UserTenantID column, re-resolved by name when needed. This is the last column
    ''' getter in the class.
    ''' </summary>
    Public ReadOnly Property UserTenantIDColumn() As FENSALIXDataColumn
        Get
            If (Me.columnUserTenantID Is Nothing OrElse Not (Me.columnUserTenantID.Table Is Me)) Then
                Me.columnUserTenantID = CType(Me.FindColumn("UserTenantID", true),FENSALIXDataColumn)
            End If
            Return Me.columnUserTenantID
        End Get
    End Property
    
    ''' <summary>
    ''' InitVars is Public and Overrides the base member, so code outside this class can ask the
    ''' table to refresh its fields. InitClass also calls it as its last step. It reapplies only
    ''' DataSourceColumnID, ColumnType and DBIsRequired; MaxLength, AllowDBNull and the key
    ''' constraint are never set here.
    ''' </summary>
    Public Overrides Sub InitVars()
        ' This whole block runs only when the CountOfPermissionGroups field points to a column
        ' outside this table, so that one column stands for all the others. When InitClass calls
        ' InitVars, every field already belongs to this table and nothing is reassigned.
        ' Precondition: columnCountOfPermissionGroups is not Nothing, because its Table property
        ' is read before any check.
        If (Me.columnCountOfPermissionGroups.Table Is Me)  = False Then
            ' The Columns indexer returns Nothing for a name the table does not hold. Each block
            ' below therefore checks for Nothing before setting metadata.
            Me.columnCountOfPermissionGroups = CType(Me.Columns("CountOfPermissionGroups"),FENSALIXDataColumn)
            ' If Columns has no CountOfPermissionGroups, the field is left Nothing. Any later
            ' InitVars call would then throw a NullReferenceException in the guard above, because
            ' it reads Table on Nothing.
            If (Not (Me.columnCountOfPermissionGroups) Is Nothing)  Then
                ' The Guid, ColumnType and DBIsRequired values set here must stay identical to
                ' those set for the same column in InitClass. If they drift, a table
                ' re-initialised by this method describes its columns differently from a newly
                ' built one. The same applies to every block in this method.
                Me.columnCountOfPermissionGroups.DataSourceColumnID = New System.Guid("f157e97c-f94b-4f7c-95e6-1293732b85fe")
                ' CountOfPermissionGroups and HasDashboard are the only columns given ColumnType
                ' 5; every other column uses 1. Keep this method and InitClass in step when
                ' changing either value.
                Me.columnCountOfPermissionGroups.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(5,EvlaVan.TorbeRel.VallaDor.ColumnType))
                ' After this block, any code that then reads the field finds it in this table.
                ' From here on each column goes through the same steps: look up by name, then set
                ' its three values only if the lookup found it.
                Me.columnCountOfPermissionGroups.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            ' A name missing from Columns sets only its own field to Nothing and skips only its
            ' own block. The remaining columns are still looked up and updated.
            Me.columnCreatedBy = CType(Me.Columns("CreatedBy"),FENSALIXDataColumn)
            ' If CreatedBy is missing, CreatedByColumn later finds the field Nothing and tries
            ' FindColumn instead.
            If (Not (Me.columnCreatedBy) Is Nothing)  Then
                Me.columnCreatedBy.DataSourceColumnID = New System.Guid("69560ea7-1182-4253-9596-73e1c2144dea")
                Me.columnCreatedBy.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnCreatedBy.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnCreatedDate = CType(Me.Columns("CreatedDate"),FENSALIXDataColumn)
            If (Not (Me.columnCreatedDate) Is Nothing)  Then
                Me.columnCreatedDate.DataSourceColumnID = New System.Guid("f834e156-ce52-4fa8-a149-61443182e5d9")
                Me.columnCreatedDate.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnCreatedDate.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnDBSuffix = CType(Me.Columns("DBSuffix"),FENSALIXDataColumn)
            If (Not (Me.columnDBSuffix) Is Nothing)  Then
                Me.columnDBSuffix.DataSourceColumnID = New System.Guid("29c31fd1-bd8b-464e-894d-feedf365f577")
                Me.columnDBSuffix.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnDBSuffix.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnEmailAddress = CType(Me.Columns("EmailAddress"),FENSALIXDataColumn)
            If (Not (Me.columnEmailAddress) Is Nothing)  Then
                Me.columnEmailAddress.DataSourceColumnID = New System.Guid("3fe2534e-fe36-4901-acde-f674e473786a")
                Me.columnEmailAddress.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnEmailAddress.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            ' FailedLoginAttempts stays DBIsRequired True, matching InitClass.
            Me.columnFailedLoginAttempts = CType(Me.Columns("FailedLoginAttempts"),FENSALIXDataColumn)
            ' If FailedLoginAttempts is missing, FailedLoginAttemptsColumn returns Nothing
            ' afterwards, since that getter never calls FindColumn.
            If (Not (Me.columnFailedLoginAttempts) Is Nothing)  Then
                Me.columnFailedLoginAttempts.DataSourceColumnID = New System.Guid("21e2b702-ad4f-416b-b1b5-2535b86b9c5b")
                Me.columnFailedLoginAttempts.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnFailedLoginAttempts.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
            End If
            Me.columnFirstNames = CType(Me.Columns("FirstNames"),FENSALIXDataColumn)
            If (Not (Me.columnFirstNames) Is Nothing)  Then
                Me.columnFirstNames.DataSourceColumnID = New System.Guid("1342dab9-ce9c-4a5d-af86-6de1f0cc83ab")
                Me.columnFirstNames.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnFirstNames.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnForceChangePassword = CType(Me.Columns("ForceChangePassword"),FENSALIXDataColumn)
            ' ForceChangePassword keeps DBIsRequired True, which matches InitClass.
            If (Not (Me.columnForceChangePassword) Is Nothing)  Then
                Me.columnForceChangePassword.DataSourceColumnID = New System.Guid("4f99e900-885a-4a3c-a68b-71bd5e7b2f33")
                Me.columnForceChangePassword.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnForceChangePassword.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
            End If
            Me.columnHasDashboard = CType(Me.Columns("HasDashboard"),FENSALIXDataColumn)
            If (Not (Me.columnHasDashboard) Is Nothing)  Then
                Me.columnHasDashboard.DataSourceColumnID = New System.Guid("fcde92c6-21c3-4242-af4d-94dad85041e7")
                ' HasDashboard gets ColumnType 5 here, the same value InitClass gives it.
                Me.columnHasDashboard.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(5,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnHasDashboard.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnHTMLSignature = CType(Me.Columns("HTMLSignature"),FENSALIXDataColumn)
            If (Not (Me.columnHTMLSignature) Is Nothing)  Then
                Me.columnHTMLSignature.DataSourceColumnID = New System.Guid("2fa72618-dbf0-473e-832b-2bc1463040d6")
                Me.columnHTMLSignature.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                ' HTMLSignature gets no MaxLength in InitClass, and none is set here either.
                Me.columnHTMLSignature.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnIsFixed = CType(Me.Columns("IsFixed"),FENSALIXDataColumn)
            If (Not (Me.columnIsFixed) Is Nothing)  Then
                Me.columnIsFixed.DataSourceColumnID = New System.Guid("fb160ba5-a889-4023-9994-94a447d61726")
                Me.columnIsFixed.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                ' IsFixed keeps DBIsRequired True, which matches InitClass.
                Me.columnIsFixed.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
            End If
            Me.columnIsLockedOut = CType(Me.Columns("IsLockedOut"),FENSALIXDataColumn)
            If (Not (Me.columnIsLockedOut) Is Nothing)  Then
                Me.columnIsLockedOut.DataSourceColumnID = New System.Guid("e63f3259-b840-42e6-9eea-385f2f212dba")
                Me.columnIsLockedOut.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                ' IsLockedOut keeps DBIsRequired True, which matches InitClass.
                Me.columnIsLockedOut.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
            End If
            Me.columnLastLogOnTime = CType(Me.Columns("LastLogOnTime"),FENSALIXDataColumn)
            If (Not (Me.columnLastLogOnTime) Is Nothing)  Then
                Me.columnLastLogOnTime.DataSourceColumnID = New System.Guid("9ed84b43-85a0-4222-ad47-7c93ce76e70d")
                Me.columnLastLogOnTime.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnLastLogOnTime.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"),FENSALIXDataColumn)
            If (Not (Me.columnLastModifiedBy) Is Nothing)  Then
                Me.columnLastModifiedBy.DataSourceColumnID = New System.Guid("5def11cd-271b-42e9-b997-47a9f807075b")
                Me.columnLastModifiedBy.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnLastModifiedBy.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"),FENSALIXDataColumn)
            If (Not (Me.columnLastModifiedDate) Is Nothing)  Then
                Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("d77efef0-28ff-4a5f-812d-9f066a953d91")
                Me.columnLastModifiedDate.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnLastModifiedDate.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnPassword = CType(Me.Columns("Password"),FENSALIXDataColumn)
            If (Not (Me.columnPassword) Is Nothing)  Then
                ' The Password column keeps its 500-character MaxLength only if the object found
                ' by name is the one InitClass configured. This method never sets MaxLength.
                Me.columnPassword.DataSourceColumnID = New System.Guid("f7367573-e0d3-4659-ae0e-6a24ed99cb2d")
                Me.columnPassword.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnPassword.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnPasswordEncryptionFormat = CType(Me.Columns("PasswordEncryptionFormat"),FENSALIXDataColumn)
            If (Not (Me.columnPasswordEncryptionFormat) Is Nothing)  Then
                Me.columnPasswordEncryptionFormat.DataSourceColumnID = New System.Guid("fe6954b3-702f-4931-8fe4-417cd13d2db2")
                Me.columnPasswordEncryptionFormat.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                ' PasswordEncryptionFormat keeps DBIsRequired True, which matches InitClass.
                Me.columnPasswordEncryptionFormat.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
            End If
            Me.columnPasswordModifiedDate = CType(Me.Columns("PasswordModifiedDate"),FENSALIXDataColumn)
            If (Not (Me.columnPasswordModifiedDate) Is Nothing)  Then
                Me.columnPasswordModifiedDate.DataSourceColumnID = New System.Guid("e789cc4d-ba6e-40e0-8464-27afd04ad428")
                Me.columnPasswordModifiedDate.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnPasswordModifiedDate.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnPlainTextSignature = CType(Me.Columns("PlainTextSignature"),FENSALIXDataColumn)
            If (Not (Me.columnPlainTextSignature) Is Nothing)  Then
                Me.columnPlainTextSignature.DataSourceColumnID = New System.Guid("da1beae3-1d74-4424-a7ae-d360e1fae67a")
                Me.columnPlainTextSignature.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnPlainTextSignature.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnRTFSignature = CType(Me.Columns("RTFSignature"),FENSALIXDataColumn)
            If (Not (Me.columnRTFSignature) Is Nothing)  Then
                Me.columnRTFSignature.DataSourceColumnID = New System.Guid("c6847b5d-e207-4fd3-a152-cc8a56a7c01a")
                Me.columnRTFSignature.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnRTFSignature.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnShowCheckBoxesOnCriteriaListPickersInWeb = CType(Me.Columns("ShowCheckBoxesOnCriteriaListPickersInWeb"),FENSALIXDataColumn)
            If (Not (Me.columnShowCheckBoxesOnCriteriaListPickersInWeb) Is Nothing)  Then
                Me.columnShowCheckBoxesOnCriteriaListPickersInWeb.DataSourceColumnID = New System.Guid("f51c2fdc-890a-4bd0-ac92-94cacba02753")
                Me.columnShowCheckBoxesOnCriteriaListPickersInWeb.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                ' ShowCheckBoxesOnCriteriaListPickersInWeb keeps DBIsRequired True, which matches
                ' InitClass.
                Me.columnShowCheckBoxesOnCriteriaListPickersInWeb.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
            End If
            Me.columnSurname = CType(Me.Columns("Surname"),FENSALIXDataColumn)
            If (Not (Me.columnSurname) Is Nothing)  Then
                Me.columnSurname.DataSourceColumnID = New System.Guid("7a5cf027-9441-4fb0-a1d2-28669878ab57")
                Me.columnSurname.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnSurname.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            ' SystemUserID keeps DBIsRequired True here. Its AllowDBNull and key setting come only
            ' from InitClass.
            Me.columnSystemUserID = CType(Me.Columns("SystemUserID"),FENSALIXDataColumn)
            ' If the column found under SystemUserID is a different object from the one in the
            ' unique constraint, the constraint keeps the old column. This method does not rebuild
            ' the constraint.
            If (Not (Me.columnSystemUserID) Is Nothing)  Then
                Me.columnSystemUserID.DataSourceColumnID = New System.Guid("247dd8d8-8fb3-46cf-a991-72e502059ebe")
                Me.columnSystemUserID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnSystemUserID.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
            End If
            Me.columnUserDefined1 = CType(Me.Columns("UserDefined1"),FENSALIXDataColumn)
            If (Not (Me.columnUserDefined1) Is Nothing)  Then
                Me.columnUserDefined1.DataSourceColumnID = New System.Guid("4db0e5fc-0d17-4786-a53b-e70315aab7a3")
                Me.columnUserDefined1.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserDefined1.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            ' UserDefined10 is refreshed between UserDefined1 and UserDefined2, in the same order
            ' InitClass adds them.
            Me.columnUserDefined10 = CType(Me.Columns("UserDefined10"),FENSALIXDataColumn)
            If (Not (Me.columnUserDefined10) Is Nothing)  Then
                Me.columnUserDefined10.DataSourceColumnID = New System.Guid("54c44f66-156b-4174-89f9-f6d02dea7af1")
                Me.columnUserDefined10.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserDefined10.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnUserDefined2 = CType(Me.Columns("UserDefined2"),FENSALIXDataColumn)
            If (Not (Me.columnUserDefined2) Is Nothing)  Then
                Me.columnUserDefined2.DataSourceColumnID = New System.Guid("a7b01207-176e-49d0-a8a6-4c8befd1b707")
                Me.columnUserDefined2.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserDefined2.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnUserDefined3 = CType(Me.Columns("UserDefined3"),FENSALIXDataColumn)
            If (Not (Me.columnUserDefined3) Is Nothing)  Then
                Me.columnUserDefined3.DataSourceColumnID = New System.Guid("a1b7bcfc-bdb3-4b9e-8370-b3b2bbd6abdf")
                Me.columnUserDefined3.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserDefined3.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnUserDefined4 = CType(Me.Columns("UserDefined4"),FENSALIXDataColumn)
            If (Not (Me.columnUserDefined4) Is Nothing)  Then
                Me.columnUserDefined4.DataSourceColumnID = New System.Guid("ee5547fb-bdda-49b2-ab25-1c677207efd5")
                Me.columnUserDefined4.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserDefined4.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnUserDefined5 = CType(Me.Columns("UserDefined5"),FENSALIXDataColumn)
            If (Not (Me.columnUserDefined5) Is Nothing)  Then
                Me.columnUserDefined5.DataSourceColumnID = New System.Guid("a9e7538d-f3f7-4de0-87ed-5fc01702e21c")
                Me.columnUserDefined5.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserDefined5.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnUserDefined6 = CType(Me.Columns("UserDefined6"),FENSALIXDataColumn)
            If (Not (Me.columnUserDefined6) Is Nothing)  Then
                Me.columnUserDefined6.DataSourceColumnID = New System.Guid("af68b1a8-4a08-4448-ba6f-fcc63b2063f5")
                Me.columnUserDefined6.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserDefined6.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnUserDefined7 = CType(Me.Columns("UserDefined7"),FENSALIXDataColumn)
            If (Not (Me.columnUserDefined7) Is Nothing)  Then
                Me.columnUserDefined7.DataSourceColumnID = New System.Guid("80c876a4-8dbb-4647-9177-c2915b8a9e8d")
                Me.columnUserDefined7.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserDefined7.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            Me.columnUserDefined8 = CType(Me.Columns("UserDefined8"),FENSALIXDataColumn)
            If (Not (Me.columnUserDefined8) Is Nothing)  Then
                Me.columnUserDefined8.DataSourceColumnID = New System.Guid("820301a5-d84d-45a6-bda9-e3c63b24e7ee")
                Me.columnUserDefined8.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserDefined8.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            ' UserDefined9 is the last of the ten UserDefined blocks. Each sets DBIsRequired
            ' False.
            Me.columnUserDefined9 = CType(Me.Columns("UserDefined9"),FENSALIXDataColumn)
            If (Not (Me.columnUserDefined9) Is Nothing)  Then
                Me.columnUserDefined9.DataSourceColumnID = New System.Guid("83fd5dd4-60ff-432f-bf2e-1a6c178b17c2")
                Me.columnUserDefined9.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserDefined9.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
            ' UserName stays DBIsRequired True, matching InitClass.
            Me.columnUserName = CType(Me.Columns("UserName"),FENSALIXDataColumn)
            If (Not (Me.columnUserName) Is Nothing)  Then
                Me.columnUserName.DataSourceColumnID = New System.Guid("bf209248-c88d-4b75-9bcb-1e972fab3824")
                Me.columnUserName.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserName.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
            End If
            Me.columnUserTenantID = CType(Me.Columns("UserTenantID"),FENSALIXDataColumn)
            ' UserTenantID is the last column refreshed; it keeps ColumnType 1 and DBIsRequired
            ' False.
            If (Not (Me.columnUserTenantID) Is Nothing)  Then
                Me.columnUserTenantID.DataSourceColumnID = New System.Guid("e77c8e6c-cfa6-4690-b569-66d919cc5f79")
                Me.columnUserTenantID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
                Me.columnUserTenantID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Order matters here: each column is added to Columns before its metadata is set, and the key
    ''' constraint and the InitVars call come after all columns.
    ''' </summary>
    Private Sub InitClass()
        ' This flag is set before any column exists. It is the only table-level setting in this
        ' method besides the key constraint.
        Me.CanRemoveColumnsNotNeeded = true
        ' Each column is built with its name, .NET type, Nothing, MappingType.Element and its
        ' DataSourceColumnID Guid. Element mapping writes the column as a child element when the
        ' table is serialised to XML.
        Me.columnCountOfPermissionGroups = New FENSALIXDataColumn("CountOfPermissionGroups", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("f157e97c-f94b-4f7c-95e6-1293732b85fe"))
        ' Columns.Add appends, so the table's column order is the order of the Add calls here. A
        ' second column with the same name would raise a DuplicateNameException at this point.
        Me.Columns.Add(Me.columnCountOfPermissionGroups)
        Me.columnCountOfPermissionGroups.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(5,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnCountOfPermissionGroups.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' Each column below follows the same steps: construct, add to Columns, then set
        ' ColumnType, DBIsRequired and, for most string columns, MaxLength.
        Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("69560ea7-1182-4253-9596-73e1c2144dea"))
        Me.Columns.Add(Me.columnCreatedBy)
        Me.columnCreatedBy.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnCreatedBy.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' MaxLength limits stored string values, so a CreatedBy value of 51 characters is rejected
        ' with an exception. A value of 50 characters is accepted.
        Me.columnCreatedBy.MaxLength = 50
        ' CreatedDate, LastLogOnTime, LastModifiedDate and PasswordModifiedDate are Date columns,
        ' and none of them is required.
        Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("f834e156-ce52-4fa8-a149-61443182e5d9"))
        ' CreatedDate has no MaxLength line, as it is a Date column.
        Me.Columns.Add(Me.columnCreatedDate)
        Me.columnCreatedDate.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnCreatedDate.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnDBSuffix = New FENSALIXDataColumn("DBSuffix", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("29c31fd1-bd8b-464e-894d-feedf365f577"))
        ' DBSuffix is the first column here to get a MaxLength smaller than 50.
        Me.Columns.Add(Me.columnDBSuffix)
        Me.columnDBSuffix.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnDBSuffix.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' DBSuffix accepts at most 20 characters, so a 21-character value is rejected.
        Me.columnDBSuffix.MaxLength = 20
        Me.columnEmailAddress = New FENSALIXDataColumn("EmailAddress", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("3fe2534e-fe36-4901-acde-f674e473786a"))
        ' The EmailAddress column is added to Columns before its 100-character cap is applied.
        Me.Columns.Add(Me.columnEmailAddress)
        Me.columnEmailAddress.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnEmailAddress.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' EmailAddress accepts at most 100 characters.
        Me.columnEmailAddress.MaxLength = 100
        ' FailedLoginAttempts is an Integer column marked DBIsRequired True.
        Me.columnFailedLoginAttempts = New FENSALIXDataColumn("FailedLoginAttempts", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("21e2b702-ad4f-416b-b1b5-2535b86b9c5b"))
        ' FailedLoginAttempts is the first column InitClass marks DBIsRequired True.
        Me.Columns.Add(Me.columnFailedLoginAttempts)
        Me.columnFailedLoginAttempts.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnFailedLoginAttempts.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        Me.columnFirstNames = New FENSALIXDataColumn("FirstNames", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("1342dab9-ce9c-4a5d-af86-6de1f0cc83ab"))
        ' FirstNames is added and then capped at 50 characters, like CreatedBy.
        Me.Columns.Add(Me.columnFirstNames)
        Me.columnFirstNames.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnFirstNames.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' FirstNames and Surname each accept at most 50 characters.
        Me.columnFirstNames.MaxLength = 50
        ' The Boolean flags ForceChangePassword, IsFixed, IsLockedOut and
        ' ShowCheckBoxesOnCriteriaListPickersInWeb are marked DBIsRequired True. HasDashboard is
        ' not.
        Me.columnForceChangePassword = New FENSALIXDataColumn("ForceChangePassword", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("4f99e900-885a-4a3c-a68b-71bd5e7b2f33"))
        ' ForceChangePassword is the first of the Boolean columns.
        Me.Columns.Add(Me.columnForceChangePassword)
        Me.columnForceChangePassword.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnForceChangePassword.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        ' HasDashboard is a Boolean that shares ColumnType 5 with CountOfPermissionGroups.
        Me.columnHasDashboard = New FENSALIXDataColumn("HasDashboard", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("fcde92c6-21c3-4242-af4d-94dad85041e7"))
        ' HasDashboard gets ColumnType 5, the value set for CountOfPermissionGroups at the start
        ' of this method.
        Me.Columns.Add(Me.columnHasDashboard)
        Me.columnHasDashboard.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(5,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnHasDashboard.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' No MaxLength is set here for HTMLSignature, PlainTextSignature or RTFSignature, unlike
        ' the other string columns.
        Me.columnHTMLSignature = New FENSALIXDataColumn("HTMLSignature", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("2fa72618-dbf0-473e-832b-2bc1463040d6"))
        ' HTMLSignature gets ColumnType 1 and DBIsRequired False, and no cap.
        Me.Columns.Add(Me.columnHTMLSignature)
        Me.columnHTMLSignature.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnHTMLSignature.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("fb160ba5-a889-4023-9994-94a447d61726"))
        ' IsFixed is a Boolean marked DBIsRequired True; InitVars sets the same values.
        Me.Columns.Add(Me.columnIsFixed)
        Me.columnIsFixed.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnIsFixed.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        Me.columnIsLockedOut = New FENSALIXDataColumn("IsLockedOut", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("e63f3259-b840-42e6-9eea-385f2f212dba"))
        ' IsLockedOut is a Boolean marked DBIsRequired True; InitVars sets the same values.
        Me.Columns.Add(Me.columnIsLockedOut)
        Me.columnIsLockedOut.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnIsLockedOut.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        Me.columnLastLogOnTime = New FENSALIXDataColumn("LastLogOnTime", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("9ed84b43-85a0-4222-ad47-7c93ce76e70d"))
        ' LastLogOnTime is a Date column that is not required.
        Me.Columns.Add(Me.columnLastLogOnTime)
        Me.columnLastLogOnTime.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnLastLogOnTime.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("5def11cd-271b-42e9-b997-47a9f807075b"))
        Me.Columns.Add(Me.columnLastModifiedBy)
        Me.columnLastModifiedBy.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnLastModifiedBy.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' A LastModifiedBy value of 50 characters is stored, and one of 51 characters is rejected,
        ' just as for CreatedBy.
        Me.columnLastModifiedBy.MaxLength = 50
        Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("d77efef0-28ff-4a5f-812d-9f066a953d91"))
        ' LastModifiedDate is the third of the four Date columns.
        Me.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnLastModifiedDate.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnPassword = New FENSALIXDataColumn("Password", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("f7367573-e0d3-4659-ae0e-6a24ed99cb2d"))
        ' Password is added with ColumnType 1 and DBIsRequired False, and then capped.
        Me.Columns.Add(Me.columnPassword)
        Me.columnPassword.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnPassword.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' Password accepts at most 500 characters, whatever PasswordEncryptionFormat records for
        ' the row.
        Me.columnPassword.MaxLength = 500
        ' PasswordEncryptionFormat is an Integer column marked DBIsRequired True, and it has no
        ' default value set here.
        Me.columnPasswordEncryptionFormat = New FENSALIXDataColumn("PasswordEncryptionFormat", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("fe6954b3-702f-4931-8fe4-417cd13d2db2"))
        Me.Columns.Add(Me.columnPasswordEncryptionFormat)
        Me.columnPasswordEncryptionFormat.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnPasswordEncryptionFormat.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        Me.columnPasswordModifiedDate = New FENSALIXDataColumn("PasswordModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("e789cc4d-ba6e-40e0-8464-27afd04ad428"))
        ' PasswordModifiedDate is the last of the four Date columns.
        Me.Columns.Add(Me.columnPasswordModifiedDate)
        Me.columnPasswordModifiedDate.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnPasswordModifiedDate.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnPlainTextSignature = New FENSALIXDataColumn("PlainTextSignature", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("da1beae3-1d74-4424-a7ae-d360e1fae67a"))
        ' PlainTextSignature gets no MaxLength, like HTMLSignature.
        Me.Columns.Add(Me.columnPlainTextSignature)
        Me.columnPlainTextSignature.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnPlainTextSignature.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnRTFSignature = New FENSALIXDataColumn("RTFSignature", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("c6847b5d-e207-4fd3-a152-cc8a56a7c01a"))
        ' RTFSignature gets no MaxLength, the third signature column left uncapped.
        Me.Columns.Add(Me.columnRTFSignature)
        Me.columnRTFSignature.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnRTFSignature.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnShowCheckBoxesOnCriteriaListPickersInWeb = New FENSALIXDataColumn("ShowCheckBoxesOnCriteriaListPickersInWeb", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("f51c2fdc-890a-4bd0-ac92-94cacba02753"))
        ' This is the last Boolean column added, and it is marked DBIsRequired True.
        Me.Columns.Add(Me.columnShowCheckBoxesOnCriteriaListPickersInWeb)
        Me.columnShowCheckBoxesOnCriteriaListPickersInWeb.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnShowCheckBoxesOnCriteriaListPickersInWeb.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        Me.columnSurname = New FENSALIXDataColumn("Surname", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("7a5cf027-9441-4fb0-a1d2-28669878ab57"))
        Me.Columns.Add(Me.columnSurname)
        Me.columnSurname.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnSurname.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' Surname gets the same 50-character cap as FirstNames.
        Me.columnSurname.MaxLength = 50
        ' SystemUserID is a Guid and the only column in the table's key.
        Me.columnSystemUserID = New FENSALIXDataColumn("SystemUserID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("247dd8d8-8fb3-46cf-a991-72e502059ebe"))
        ' SystemUserID must be in Columns before AllowDBNull is set and before the constraint at
        ' the end of this method refers to it.
        Me.Columns.Add(Me.columnSystemUserID)
        Me.columnSystemUserID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnSystemUserID.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        ' Only SystemUserID is set to refuse DBNull here. The other columns marked DBIsRequired
        ' True get no AllowDBNull setting in this method. Adding a row with no SystemUserID raises
        ' a NoNullAllowedException.
        Me.columnSystemUserID.AllowDBNull = false
        Me.columnUserDefined1 = New FENSALIXDataColumn("UserDefined1", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("4db0e5fc-0d17-4786-a53b-e70315aab7a3"))
        ' The ten UserDefined columns are added in name order as strings, so UserDefined10 follows
        ' UserDefined1.
        Me.Columns.Add(Me.columnUserDefined1)
        Me.columnUserDefined1.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserDefined1.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' Each UserDefined column, from 1 to 10, accepts at most 255 characters.
        Me.columnUserDefined1.MaxLength = 255
        Me.columnUserDefined10 = New FENSALIXDataColumn("UserDefined10", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("54c44f66-156b-4174-89f9-f6d02dea7af1"))
        Me.Columns.Add(Me.columnUserDefined10)
        Me.columnUserDefined10.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserDefined10.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' UserDefined10 gets the same 255-character cap as UserDefined1.
        Me.columnUserDefined10.MaxLength = 255
        Me.columnUserDefined2 = New FENSALIXDataColumn("UserDefined2", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("a7b01207-176e-49d0-a8a6-4c8befd1b707"))
        Me.Columns.Add(Me.columnUserDefined2)
        Me.columnUserDefined2.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserDefined2.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' UserDefined2 gets the same 255-character cap. The pattern repeats through UserDefined9.
        Me.columnUserDefined2.MaxLength = 255
        Me.columnUserDefined3 = New FENSALIXDataColumn("UserDefined3", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("a1b7bcfc-bdb3-4b9e-8370-b3b2bbd6abdf"))
        Me.Columns.Add(Me.columnUserDefined3)
        Me.columnUserDefined3.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserDefined3.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnUserDefined3.MaxLength = 255
        Me.columnUserDefined4 = New FENSALIXDataColumn("UserDefined4", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("ee5547fb-bdda-49b2-ab25-1c677207efd5"))
        Me.Columns.Add(Me.columnUserDefined4)
        Me.columnUserDefined4.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserDefined4.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnUserDefined4.MaxLength = 255
        Me.columnUserDefined5 = New FENSALIXDataColumn("UserDefined5", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("a9e7538d-f3f7-4de0-87ed-5fc01702e21c"))
        Me.Columns.Add(Me.columnUserDefined5)
        Me.columnUserDefined5.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserDefined5.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnUserDefined5.MaxLength = 255
        Me.columnUserDefined6 = New FENSALIXDataColumn("UserDefined6", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("af68b1a8-4a08-4448-ba6f-fcc63b2063f5"))
        Me.Columns.Add(Me.columnUserDefined6)
        Me.columnUserDefined6.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserDefined6.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnUserDefined6.MaxLength = 255
        Me.columnUserDefined7 = New FENSALIXDataColumn("UserDefined7", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("80c876a4-8dbb-4647-9177-c2915b8a9e8d"))
        Me.Columns.Add(Me.columnUserDefined7)
        Me.columnUserDefined7.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserDefined7.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnUserDefined7.MaxLength = 255
        Me.columnUserDefined8 = New FENSALIXDataColumn("UserDefined8", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("820301a5-d84d-45a6-bda9-e3c63b24e7ee"))
        Me.Columns.Add(Me.columnUserDefined8)
        Me.columnUserDefined8.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserDefined8.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        Me.columnUserDefined8.MaxLength = 255
        Me.columnUserDefined9 = New FENSALIXDataColumn("UserDefined9", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("83fd5dd4-60ff-432f-bf2e-1a6c178b17c2"))
        Me.Columns.Add(Me.columnUserDefined9)
        Me.columnUserDefined9.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserDefined9.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' UserDefined9 is the last UserDefined column, with the same 255-character cap.
        Me.columnUserDefined9.MaxLength = 255
        Me.columnUserName = New FENSALIXDataColumn("UserName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("bf209248-c88d-4b75-9bcb-1e972fab3824"))
        ' UserName is added with ColumnType 1 before its DBIsRequired and MaxLength settings.
        Me.Columns.Add(Me.columnUserName)
        Me.columnUserName.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserName.DBIsRequired = New Global.System.Nullable(Of Boolean)(true)
        ' UserName accepts at most 50 characters and is marked DBIsRequired True. It is not part
        ' of the unique constraint, so two rows may share a UserName in this table.
        Me.columnUserName.MaxLength = 50
        ' UserTenantID is an Integer, so no MaxLength applies to it.
        Me.columnUserTenantID = New FENSALIXDataColumn("UserTenantID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("e77c8e6c-cfa6-4690-b569-66d919cc5f79"))
        ' UserTenantID is the final column added; the key constraint and the InitVars call both
        ' come after it.
        Me.Columns.Add(Me.columnUserTenantID)
        Me.columnUserTenantID.ColumnType = New Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType)(CType(1,EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnUserTenantID.DBIsRequired = New Global.System.Nullable(Of Boolean)(false)
        ' Passing True makes SystemUserID the table's PrimaryKey as well as unique. Rows.Find in
        ' FindBySystemUserID depends on that key, and adding a second row with the same
        ' SystemUserID raises a ConstraintException. The column must already be in Columns before
        ' this line, which is why the constraint is added last.
        Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_SystemUser", New System.Data.DataColumn() {Me.columnSystemUserID}, true))
        ' InitVars must run after every column is added. At this point its guard finds
        ' CountOfPermissionGroups already in this table, so it changes nothing.
        Me.InitVars
    End Sub
    
    ''' <summary>
    ''' DataTable calls this override when it creates a row, for example from NewRow. The builder it
    ''' supplies is passed on unchanged to the typed row's constructor.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(builder As System.Data.DataRowBuilder) As System.Data.DataRow
        ' Rows built by this table are always FENSALIX_SystemUserRow, so the CType in
        ' FindBySystemUserID succeeds for any row found here.
        Return New FENSALIX_SystemUserRow(builder)
    End Function
    
    ''' <summary>
    ''' The argument must be the Guid of an existing user row; any other Guid gives Nothing.
    ''' </summary>
    Public Function FindBySystemUserID(SystemUserID As System.Guid) As FENSALIX_SystemUserRow
        ' Rows.Find takes the key values as an Object array, so the Guid is boxed into a
        ' one-element array to match the single key column. It returns Nothing when no row has
        ' this SystemUserID.
        Return CType(Me.Rows.Find(New Object() {CType(SystemUserID,Object)}),FENSALIX_SystemUserRow)
    End Function
    
    ''' <summary>
    ''' Each Link property is Shared and returns the same fixed Guid on every call, one for each
    ''' related table named in the property.
    ''' </summary>
    Public Shared ReadOnly Property LinkFENSALIX_Permission_GroupUserToFENSALIX_SystemUser() As System.Guid
        Get
            ' Built fresh from its literal on each read. The nine Link properties appear in
            ' ascending order of their Guid values, not in order of name.
            Return New System.Guid("108b2756-b18f-4f4b-b098-53b2b069be1c")
        End Get
    End Property
    
    Public Shared ReadOnly Property LinkFENSALIX_NotificationToFENSALIX_SystemUser() As System.Guid
        Get
            ' Returns the fixed Guid for this link. As a Shared property, it needs no table
            ' instance.
            Return New System.Guid("265bcb37-12c0-438a-b0e0-e70daa3208e3")
        End Get
    End Property
    
    Public Shared ReadOnly Property LinkFENSALIX_Notification_ReadToFENSALIX_SystemUser() As System.Guid
        Get
            ' Returns the fixed Guid for this link, distinct from the other link Guids in this
            ' class.
            Return New System.Guid("2abc2ca4-18c7-4f6f-8fce-de4a667963d3")
        End Get
    End Property
    
    Public Shared ReadOnly Property LinkFENSALIX_WebHomePagePersonalisationToFENSALIX_SystemUser() As System.Guid
        Get
            ' Returns the fixed Guid for this link. Compare it with = or Equals, since each read
            ' yields a new Guid value.
            Return New System.Guid("429b7972-f68c-48c1-8b2b-664302397e88")
        End Get
    End Property
    
    Public Shared ReadOnly Property LinkFENSALIX_Dashboard_TabToFENSALIX_SystemUser() As System.Guid
        Get
            ' Returns the fixed Guid for this link.
            Return New System.Guid("546e58c7-71ea-4683-8954-4fed0d1c3111")
        End Get
    End Property
    
    Public Shared ReadOnly Property LinkFENSALIX_ListItemToFENSALIX_SystemUser() As System.Guid
        Get
            ' Returns the fixed Guid for this link.
            Return New System.Guid("c88cf99d-0502-4485-9d78-b5e11486aba8")
        End Get
    End Property
    
    Public Shared ReadOnly Property LinkFENSALIX_vPermissionsToFENSALIX_SystemUser() As System.Guid
        Get
            ' Returns the fixed Guid for this link.
            Return New System.Guid("d220cabe-1563-46a6-9ab4-84ff2ddca175")
        End Get
    End Property
    
    Public Shared ReadOnly Property LinkFENSALIX_Note_AssignedToSystemUserIDToFENSALIX_SystemUser() As System.Guid
        Get
            ' Returns the fixed Guid for this link.
            Return New System.Guid("dbf5adc2-45e4-493c-b077-048bdaed2f6c")
        End Get
    End Property
    
    Public Shared ReadOnly Property LinkFENSALIX_RecentRecordToFENSALIX_SystemUser() As System.Guid
        Get
            ' Returns the fixed Guid for this link. It is the highest of the nine link Guids.
            Return New System.Guid("f1f27a95-1f98-4867-b21a-8d7e904c024b")
        End Get
    End Property
End Class
