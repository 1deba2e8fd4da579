' Routes application log entries, exception reports and trace messages to a per-user text log
' file, the Windows event log, the trace output and optionally Countly. Shared entry points
' forward through GetInstance to overridable Core members, so a derived instance can replace the
' writing, path and report logic. The first write, and the first write after a clear, rotates the
' existing log to an ".old" file, reopens the listener and writes a header of application,
' database, machine and assembly details before the message. The log path, listener and flags are
' shared fields, so the listener must be closed before the file is moved. The exception classes
' below carry SQL, broken rules or a business/technical kind that the formatting and Countly code
' read.
Imports System.Data.Common
Imports System.Security.Principal

''' <summary>
''' Shared members reach the instance Core methods through GetInstance from the generic base class,
''' which is parameterised with this class itself.
''' </summary>
Public Class FENSALIXApplicationLoggingLibrary
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXApplicationLoggingLibrary)

#Region "Public Operations"
    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    ''' <summary>
    ''' Nothing means not yet resolved; ApplicationLogLocationCore fills it lazily from the app data
    ''' directory. Changing it after the listener is open does not redirect output, because the open
    ''' listener keeps writing to its file until ClearApplicationLogCore disposes it.
    ''' </summary>
    Protected Shared m_ApplicationLogFile As String = Nothing

    ''' <summary>
    ''' Call this before the first log write to skip the default directory lookup; setting Nothing
    ''' makes the next read resolve the default path again.
    ''' </summary>
    Public Shared Sub SetApplicationLogFileLocation(NewLocation As String)
        m_ApplicationLogFile = NewLocation
    End Sub

    ''' <summary>
    ''' Must be non-blank before SetUpCountlyConfig is called, or that method throws.
    ''' </summary>
    Public Shared Property CountlyAppKey As String

    Public Shared ReadOnly Property CountlyServerURL As String
        Get
            Return "https://countly.example"
        End Get
    End Property

    Public Shared Sub WriteApplicationLogEntry(Message As String, EntryType As LogMessageType)
        GetInstance().WriteApplicationLogEntryCore(Message, EntryType)
    End Sub

    Public Shared Sub WriteEventLogEntry(Entry As String, EventType As LogMessageType)
        GetInstance.WriteEventLogEntryCore(Entry, EventType)
    End Sub


    Public Shared Sub WriteException(ex As Exception)
        WriteException(ex, "")
    End Sub

    ''' <summary>
    ''' The text is formatted once and then goes to the log file and the trace output every time, to
    ''' the event log only when ShouldWriteExceptionsToEventLog is on, and to Countly only when the
    ''' feature flag is on. ErrorID appears only in the formatted text, not in the Countly data. The
    ''' file write swallows its own errors, but an event log failure propagates and skips the trace
    ''' and Countly steps.
    ''' </summary>
    Public Shared Sub WriteException(ex As Exception, additionalInfo As String, Optional ErrorID As Guid? = Nothing)
        Dim strFormattedException As String = GetFormattedExceptionText(ex, additionalInfo, ErrorID)
        WriteApplicationLogEntry(strFormattedException, LogMessageType.Error)
        If m_blnWriteToEventLog Then
            WriteEventLogEntry(strFormattedException, LogMessageType.Error)
        End If
        Trace.WriteLine(strFormattedException)
        If (FENSALIXFeatures.UseCountlyLogging = True) Then
            SendExceptionToCountly(ex, additionalInfo)
        End If
    End Sub

    Public Shared Sub WriteExceptionToEventLog(ex As Exception)
        WriteExceptionToEventLog(ex, "")
    End Sub
    ''' <summary>
    ''' Writes nothing at all unless ShouldWriteExceptionsToEventLog is on; the log file and the
    ''' trace output are not touched here.
    ''' </summary>
    Public Shared Sub WriteExceptionToEventLog(ex As Exception, additionalInfo As String)
        If (m_blnWriteToEventLog = True) Then
            WriteEventLogEntry(GetFormattedExceptionText(ex, additionalInfo, Nothing), LogMessageType.Error)
        End If
    End Sub

    ''' <summary>
    ''' Entries are dropped unless ShouldLogTraceMessages is on; when written they are recorded as
    ''' Information with the layout from GetFormattedTraceText.
    ''' </summary>
    Public Shared Sub WriteTraceEntry(TraceMessage As String)
        If (m_blnLogTraceMessages) Then
            WriteApplicationLogEntry(GetFormattedTraceText(TraceMessage), LogMessageType.Information)
        End If
    End Sub
    Public Shared Function GetApplicationInfo() As String
        Return GetInstance().GetApplicationInfoCore()
    End Function


    Public Shared Function GetFormattedExceptionText(ex As Exception) As String
        Return GetFormattedExceptionText(ex, "", Nothing)
    End Function

    ''' <summary>
    ''' Joins the inner-exception chain, passes it through EnsureStringIsEnclosed with an empty
    ''' prefix and "." suffix, and then adds ExtraMessage after one space only when ExtraMessage is
    ''' non-empty. Assigning to the function name sets the return value.
    ''' </summary>
    Public Shared Function GetMessagesFromException(ExtraMessage As String, ex As Exception) As String
        Dim MessageValue As String
        MessageValue = GetMessagesFromException(ex)
        MessageValue = FENSALIXStringLibrary.EnsureStringIsEnclosed(MessageValue, "", ".")
        If (Len(ExtraMessage) > 0) Then
            MessageValue = MessageValue & " "
            MessageValue = MessageValue & ExtraMessage
        End If
        GetMessagesFromException = MessageValue
    End Function

    ''' <summary>
    ''' Segmentation always carries the exception type name and the additional info, plus the SQL
    ''' for data access exceptions. Business exceptions, including the validation and permission
    ''' subclasses below, are still recorded but with the dashboard flag set to False. Ex must not
    ''' be Nothing.
    ''' </summary>
    Public Shared Sub SendExceptionToCountly(Ex As Exception, additionalInfo As String)

        Dim segmentation As New Dictionary(Of String, String)
        segmentation.Add("Name", Ex.GetType().Name)
        Dim shouldSendToDashboard As Boolean = True
        If TypeOf Ex Is FENSALIXBusinessException Then
            shouldSendToDashboard = False
        ElseIf (TypeOf (Ex) Is FENSALIXDataAccessException) Then
            Dim legacyException As FENSALIXDataAccessException = CType(Ex, FENSALIXDataAccessException)
            segmentation.Add("SQL", legacyException.SQL)
        End If
        segmentation.Add("Additional Info", additionalInfo)
        CountlySDK.CountlyCommon.CountlyBase.RecordException(Ex.Message, Ex.StackTrace, segmentation, shouldSendToDashboard)
    End Sub

    ''' <summary>
    ''' Walks the InnerException chain from outer to inner and skips empty messages. For example, an
    ''' outer "Load failed" wrapping an inner "Timeout" gives "Load failed" + newline + ", Timeout"
    ''' + newline, because AppendLine puts the newline after each message and the separator starts
    ''' the next one. A Nothing exception gives an empty string.
    ''' </summary>
    Public Shared Function GetMessagesFromException(ex As Exception) As String
        If ex Is Nothing Then
            Return ""
        End If

        Dim strMessages As New System.Text.StringBuilder
        Dim CurrentException As Exception = ex
        Do While CurrentException IsNot Nothing
            If Len(CurrentException.Message) > 0 Then
                If strMessages.Length > 0 Then
                    strMessages.Append(", ")
                End If
                strMessages.AppendLine(CurrentException.Message)
            End If
            CurrentException = CurrentException.InnerException
        Loop

        Return strMessages.ToString()

    End Function

    ''' <summary>
    ''' Unwraps only one level and only when an inner exception exists, so an AggregateException
    ''' that wraps a TargetInvocationException returns the TargetInvocationException. For
    ''' AggregateException this returns InnerException, which is the first of its inner exceptions.
    ''' </summary>
    Public Shared Function GetMainException(ex As Exception) As Exception

        If ex Is Nothing Then
            Return Nothing
        End If

        If (ex.InnerException IsNot Nothing) Then
            If (ex.GetType Is GetType(Reflection.TargetInvocationException)) Then
                Return ex.InnerException
            End If
            'EA-3391
            Dim ClassName As String = "HttpUnhandledException"
            ' Matched by simple type name only, so a type with this name in any namespace
            ' qualifies.
            If (ex.GetType().Name = ClassName) Then
                Return ex.InnerException
            End If
            'EA-3537
            If (ex.GetType Is GetType(AggregateException)) Then
                Return ex.InnerException
            End If
            'EB-466
            If (ex.GetType.Name = "DefinitionInvalidException") Then
                ' The inner message is embedded in the new text, and the original exception
                ' becomes the inner exception, so the full chain is still available for logging.
                Return New FENSALIXBusinessException("Report Processing Error: The Report Definition does not appear to be valid. " & vbCrLf & "NOTE: Please check the RDL Expression from any Statistical Columns that have 'Custom' as the Column Total Type in your Report Definition." & vbCrLf & vbCrLf & "Exception message from Report Loader:" & vbCrLf & ex.InnerException.Message, ex)
            End If
        End If

        Return ex

    End Function

    ''' <summary>
    ''' Requires a non-null exception, since GetMainException returns Nothing for Nothing.
    ''' </summary>
    Public Shared Function GetUserFriendlyErrorMessage(ex As Exception) As String

        Return GetMainException(ex).Message

    End Function

#End Region

#Region "Private Operations"
    ''' <summary>
    ''' Public despite its region name. The layout is: timestamp, an optional ErrorID line, a blank
    ''' line, the joined messages with the outer type name in brackets, "Stack Trace:" with
    ''' ex.ToString() (which also lists the inner exceptions), optional additional info, and the SQL
    ''' for data access exceptions. The ex argument must not be Nothing.
    ''' </summary>
    Public Shared Function GetFormattedExceptionText(ex As Exception, additionalInfo As String, ErrorID As Nullable(Of Guid)) As String
        Dim strExceptionMessage As New System.Text.StringBuilder
        strExceptionMessage.AppendLine(String.Format("Exception Time: {0:dd/MM/yyyy HH:mm:ss}", FENSALIXDateTimeLibrary.Now))
        If ErrorID.HasValue Then
            ' ToString on the Nullable returns the Guid text; removing the hyphens turns the
            ' 36-character form into 32 hex digits.
            strExceptionMessage.AppendLine("ErrorID:" & ErrorID.ToString.Replace("-", ""))
        End If
        strExceptionMessage.AppendLine()
        strExceptionMessage.AppendLine(GetMessagesFromException(ex) & " (" & ex.GetType().Name & ")")
        strExceptionMessage.AppendLine("Stack Trace:")
        strExceptionMessage.AppendLine(ex.ToString()) ' Gets an exception stack trace
        If (Len(additionalInfo) > 0) Then
            strExceptionMessage.AppendLine()
            strExceptionMessage.AppendLine("Additional Information...")
            strExceptionMessage.Append(additionalInfo)
        End If
        Dim dbEx As FENSALIXDataAccessException = TryCast(ex, FENSALIXDataAccessException)
        If (dbEx IsNot Nothing) Then
            If (Len(dbEx.SQL) > 0) Then
                strExceptionMessage.AppendLine("SQL that caused exception...")
                strExceptionMessage.AppendLine(dbEx.SQL)
            End If
        End If
        Return strExceptionMessage.ToString()
    End Function

    ''' <summary>
    ''' Surrounds the message with a leading blank line and a trailing dashed separator, so entries
    ''' stand apart in the file.
    ''' </summary>
    Private Shared Function GetFormattedTraceText(TraceMessage As String) As String
        Dim strTraceMessage As New System.Text.StringBuilder
        strTraceMessage.AppendLine()
        strTraceMessage.AppendLine(TraceMessage)
        strTraceMessage.AppendLine("--------------------------")
        Return strTraceMessage.ToString()
    End Function

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' ClearApplicationLogCore sets this to False for the duration of a rotation and then restores
    ''' it.
    ''' </summary>
    Private Shared m_blnLogTraceMessages As Boolean = False

    ''' <summary>
    ''' Turning this on also enables FENSALIXTrace. Turning it off leaves FENSALIXTrace as it was.
    ''' </summary>
    Public Shared Property ShouldLogTraceMessages As Boolean
        Get
            Return m_blnLogTraceMessages
        End Get
        Set(value As Boolean)
            m_blnLogTraceMessages = value
            If (m_blnLogTraceMessages = True) Then
                FENSALIXTrace.DisableTracing = False
            End If
        End Set
    End Property
    Private Shared _ShouldLogFeatureUsage As Boolean
    Public Shared Property ShouldLogFeatureUsage As Boolean
        Get
            Return _ShouldLogFeatureUsage
        End Get
        Set(value As Boolean)
            _ShouldLogFeatureUsage = value
        End Set
    End Property

    ''' <summary>
    ''' Off by default; WriteException and WriteExceptionToEventLog read it.
    ''' </summary>
    Private Shared m_blnWriteToEventLog As Boolean = False
    Public Shared Property ShouldWriteExceptionsToEventLog As Boolean
        Get
            Return m_blnWriteToEventLog
        End Get
        Set(value As Boolean)
            m_blnWriteToEventLog = value
        End Set
    End Property

    Private Shared m_TraceListener As TextWriterTraceListener

    ''' <summary>
    ''' Creates the listener lazily on first access. Because a failure leaves the field Nothing, the
    ''' next access tries to open the file again; callers must handle Nothing.
    ''' </summary>
    Private Shared ReadOnly Property MyTraceListener As TextWriterTraceListener
        Get
            If (m_TraceListener Is Nothing) Then
                Try
                    ' Opens the file in append mode, so a reopened listener continues the existing
                    ' file rather than truncating it. A Nothing path makes the constructor throw,
                    ' which the Catch turns into no listener.
                    Dim logFile As New IO.StreamWriter(ApplicationLogLocation, True)
                    m_TraceListener = New TextWriterTraceListener(logFile)
                Catch ex As Exception
                    ' If we get an error just don't use the trace listener.
                    ' This may occur when two users on the same computer share the same log file.
                End Try
            End If
            Return m_TraceListener
        End Get
    End Property

    Public Shared ReadOnly Property ApplicationLogLocation As String
        Get
            Return GetInstance.ApplicationLogLocationCore
        End Get
    End Property

    ''' <summary>
    ''' False makes the next WriteApplicationLogEntryCore rotate the log and write a fresh header;
    ''' ClearApplicationLogCore resets it.
    ''' </summary>
    Private Shared m_blnLogFileHasBeenWrittenTo As Boolean = False

    ''' <summary>
    ''' Resolves the path lazily from the app data directory and file name "Log.txt"; a blank
    ''' directory leaves the result Nothing, which disables the file log.
    ''' </summary>
    Protected Overridable ReadOnly Property ApplicationLogLocationCore As String
        Get
            If m_ApplicationLogFile Is Nothing Then

                Dim strFileDirectory As String = GetLogFileDirectoryName()
                Dim strFileName As String = "Log.txt"

                If (Len(strFileDirectory) > 0) Then
                    m_ApplicationLogFile = IO.Path.Combine(strFileDirectory, strFileName)
                    ' The field is assigned before this call, so the nested write reads the path
                    ' straight back and does not recurse again. That write rotates (a missing file
                    ' just fails the move silently), opens the listener and writes the header plus
                    ' an empty entry.
                    If (IO.File.Exists(m_ApplicationLogFile) = False) Then
                        WriteApplicationLogEntry("", LogMessageType.Information)
                    End If
                End If
            End If

            Return m_ApplicationLogFile
        End Get
    End Property

    Public Shared Sub ClearApplicationLog()
        GetInstance.ClearApplicationLogCore()
    End Sub

    ''' <summary>
    ''' Rotation keeps one previous log: any older ".old" file is deleted and the current log is
    ''' moved into its place.
    ''' </summary>
    Protected Overridable Sub ClearApplicationLogCore()
        Dim strOldLogFileLocation As String
        Dim strFileLocation As String

        strFileLocation = ApplicationLogLocation

        If (Len(strFileLocation) > 0) Then
            ' Replace is case-sensitive. For example, "...\Log.txt" becomes "...\Log.old.txt",
            ' while "...\app.log" is unchanged, so the check below uses ChangeExtension to give
            ' "...\app.old.log".
            strOldLogFileLocation = strFileLocation.Replace("Log.txt", "Log.old.txt")
            If String.Equals(strOldLogFileLocation, strFileLocation, StringComparison.OrdinalIgnoreCase) Then
                strOldLogFileLocation = IO.Path.ChangeExtension(strFileLocation, ".old" & IO.Path.GetExtension(strFileLocation))
            End If

            'Temporarily disable logging trace messages to the log file
            Dim blnTraceMessages As Boolean = m_blnLogTraceMessages
            If (m_blnLogTraceMessages = True) Then
                m_blnLogTraceMessages = False
            End If

            Try
                ' The listener holds the file open, so it must be flushed and closed before the
                ' move. Clearing the field makes MyTraceListener open a new file at the next
                ' write.
                If m_TraceListener IsNot Nothing Then
                    With m_TraceListener
                        .Flush()
                        .Close()
                        .Dispose()
                    End With
                    m_TraceListener = Nothing
                End If

                ' File.Delete does not throw for a missing file, but File.Move throws when the
                ' current log does not exist. The empty Catch ignores that and any other failure.
                System.IO.File.Delete(strOldLogFileLocation)
                System.IO.File.Move(strFileLocation, strOldLogFileLocation)

            Catch ex As Exception
            End Try

            ' Restored whether or not the move succeeded.
            m_blnLogTraceMessages = blnTraceMessages
            ' Makes the next entry start with a new header, unless the caller sets the flag itself
            ' right after, as WriteApplicationLogEntryCore does.
            m_blnLogFileHasBeenWrittenTo = False

        End If

    End Sub

    ''' <summary>
    ''' A blank result means no log file location can be built.
    ''' </summary>
    Private Shared Function GetLogFileDirectoryName() As String
        Return FENSALIXUserAppLocalFileStorageProvider.GetAppDataDirectoryName()
    End Function


#End Region

#Region "Events"

    ''' <summary>
    ''' Raised at the end of GetApplicationInfoCore. Handlers share one args object, so a later
    ''' handler that sets CustomApplicationInfo replaces what an earlier one set.
    ''' </summary>
    Public Shared Event CustomApplicationInfo As CustomApplicationInfoEventHandler

#End Region

    ''' <summary>
    ''' Builds the report header in sections. Any failure inside the main block appends the
    ''' exception text and ends that part, but the custom-info event still runs. Memory figures
    ''' divide by 1,000,000 and format with two decimals in the current culture; for example, a
    ''' working set of 52,428,800 bytes shows as 52.43.
    ''' </summary>
    Protected Overridable Function GetApplicationInfoCore() As String
        Dim strApplicationInfo As New System.Text.StringBuilder

        Dim objCustomInfo As FENSALIXCustomApplicationLogInfo
        Dim objCurrentUser As WindowsIdentity
        Dim databases() As FENSALIXDatabaseConnectInfo
        Dim intDatabaseIndex As Integer
        Dim objCurrentDatabase As FENSALIXDatabaseConnectInfo
        Dim objVersion As FENSALIXVersion
        Dim strVersion As String
        Dim strLanguage As String
        Try
            strApplicationInfo.AppendLine("Product: " & FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName)
            strApplicationInfo.AppendLine("Product Version: " & FENSALIXVersionLibrary.GetVersionForAboutBox())
            strApplicationInfo.AppendLine("CAF Version: " & FENSALIXVersionLibrary.GetCAFVersion().ToString())
            strApplicationInfo.Append("Logged on User Name: ").AppendLine(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
            objCurrentUser = WindowsIdentity.GetCurrent()
            strApplicationInfo.Append("Logged on Windows User: ").AppendLine(objCurrentUser.Name)
            strApplicationInfo.Append("Computer Name: ").AppendLine(Environment.MachineName)
            strApplicationInfo.Append("Deployment Location: ").AppendLine(FENSALIXEnvironmentLibrary.GetDeploymentLocationDescription())
            strApplicationInfo.AppendLine()
            strApplicationInfo.AppendLine("Database connection info...")
            databases = FENSALIXDatabaseConnectInfoList.GetDatabaseConnectInfos()
            For intDatabaseIndex = 0 To databases.Length - 1
                objCurrentDatabase = databases(intDatabaseIndex)
                objVersion = objCurrentDatabase.DatabaseVersion
                ' Databases without a known version or language show "[Unknown]" rather than an
                ' empty field.
                strVersion = "[Unknown]"
                If (objVersion IsNot Nothing) Then
                    strVersion = objVersion.ToString()
                End If

                strLanguage = objCurrentDatabase.ServerLanguage
                If Len(strLanguage) = 0 Then
                    strLanguage = "[Unknown]"
                End If

                ' Each database line shows the logical and physical names, server, trusted flag,
                ' login, provider, version and language.
                strApplicationInfo.AppendFormat(" Database:{0} ({1}) Server: {2} Trusted:{3} Login:{4} Type:{5} Version:{6} Language: {7}", objCurrentDatabase.LogicalDatabaseName, objCurrentDatabase.PhysicalDatabaseName, objCurrentDatabase.ServerName, objCurrentDatabase.UseTrustedConnection, objCurrentDatabase.LoginName, objCurrentDatabase.ProviderName, strVersion, strLanguage).AppendLine()

            Next

            'Now add in all the Operational Statistics.
            If Not FENSALIXEnvironmentLibrary.IsRunningInUnitTests Then
                strApplicationInfo.AppendLine()
                strApplicationInfo.AppendLine("Operational Statistics:")
                For Each objOperationalStatistic As FENSALIX_OperationalStatisticRow In FENSALIX_OperationalStatisticDataTable.GetOperationalStatistics()
                    strApplicationInfo.AppendLine(objOperationalStatistic.Description & ": " & objOperationalStatistic.Value & ", " & objOperationalStatistic.Status & ", " & objOperationalStatistic.StatusMessage & ", Last Updated:" & FENSALIXDataTypeConverter.ConvertDateToString(objOperationalStatistic.LastUpdated, DateTimeOptions.DateAndTime))
                Next
            End If

            strApplicationInfo.AppendLine()
            strApplicationInfo.AppendLine("Other Info...")
            strApplicationInfo.AppendLine("Operating System: " & My.Computer.Info.OSFullName & " (" & My.Computer.Info.OSVersion & ")")
            strApplicationInfo.AppendLine("Memory used by this application (MB): " & (Environment.WorkingSet / 1000000).ToString("n2"))
            strApplicationInfo.AppendLine("Process is " & FENSALIXEnvironmentLibrary.NumberOfBitsOfCurrentProcess.ToString() & "bits")
            strApplicationInfo.AppendLine("Total Physical Memory (MB): " & (My.Computer.Info.TotalPhysicalMemory / 1000000).ToString("n2"))
            strApplicationInfo.AppendLine("Total Virtual Memory (MB): " & (My.Computer.Info.TotalVirtualMemory / 1000000).ToString("n2"))
            strApplicationInfo.AppendLine("Available Physical Memory (MB): " & (My.Computer.Info.AvailablePhysicalMemory / 1000000).ToString("n2"))
            strApplicationInfo.AppendLine("Available Virtual Memory (MB): " & (My.Computer.Info.AvailableVirtualMemory / 1000000).ToString("n2"))
            strApplicationInfo.AppendLine("Network is available: " & My.Computer.Network.IsAvailable)

            strApplicationInfo.AppendLine("Computer Installed UI Culture: " & My.Computer.Info.InstalledUICulture.ToString())
            strApplicationInfo.AppendLine("Current Culture: " & System.Threading.Thread.CurrentThread.CurrentCulture.ToString())
            strApplicationInfo.AppendLine("Current UI Culture: " & System.Threading.Thread.CurrentThread.CurrentUICulture.ToString())
            strApplicationInfo.AppendLine()
            strApplicationInfo.AppendLine("Loaded Assemblies...")
            For Each objAssembly As Reflection.Assembly In FENSALIXAssemblyLibrary.GetLoadedAssemblies()
                strApplicationInfo.Append(" Assembly: ").AppendLine(FENSALIXAssemblyLibrary.GetAssemblyDescription(objAssembly))
            Next

            strApplicationInfo.AppendLine()
            strApplicationInfo.AppendLine("Space on Drives...")
            For Each drive As IO.DriveInfo In My.Computer.FileSystem.Drives
                ' Only fixed drives that report ready are read; a failure on one drive is ignored
                ' so the other drives are still listed.
                If (drive.DriveType = IO.DriveType.Fixed) Then
                    If (drive.IsReady = True) Then
                        Try
                            strApplicationInfo.AppendLine("Available Free Space on local hard drive '" & drive.Name & "' " & drive.VolumeLabel & " (MB): " & (drive.AvailableFreeSpace / 1000000).ToString("n2"))
                        Catch ex As Exception

                        End Try
                    End If
                End If
            Next

        Catch ex As Exception
            strApplicationInfo.AppendLine("Exception occurred while attempting to build application info: " & ex.ToString())
        End Try

        ' Runs outside the Try, so the custom section is added even after a failure above, but an
        ' exception from a handler reaches the caller.
        objCustomInfo = New FENSALIXCustomApplicationLogInfo
        RaiseEvent CustomApplicationInfo(Me, objCustomInfo)
        If (Len(objCustomInfo.CustomApplicationInfo) > 0) Then
            strApplicationInfo.AppendLine()
            strApplicationInfo.AppendLine("Additional application specific information...")
            strApplicationInfo.AppendLine(objCustomInfo.CustomApplicationInfo)
        End If

        Return strApplicationInfo.ToString()

    End Function

    Public Delegate Sub CustomApplicationInfoEventHandler(sender As Object, e As FENSALIXCustomApplicationLogInfo)

    ''' <summary>
    ''' On the first write, ClearApplicationLog disposes the listener and rotates the file, so the
    ''' writer is fetched again to get the newly opened listener. The flag is set before the header
    ''' is built, so a log write made during that work goes straight to the file instead of rotating
    ''' again. Write(message, category) prefixes the category, giving lines such as "Error: ...";
    ''' every error is swallowed, so entries are dropped when no listener can be opened.
    ''' </summary>
    Protected Overridable Sub WriteApplicationLogEntryCore(Message As String, EntryType As LogMessageType)
        Dim writer As System.Diagnostics.TextWriterTraceListener

        Try
            writer = MyTraceListener

            If (m_blnLogFileHasBeenWrittenTo = False) Then
                ClearApplicationLog()
                m_blnLogFileHasBeenWrittenTo = True
                writer = MyTraceListener
                If (writer IsNot Nothing) Then
                    writer.Write("Started new application log" & vbCrLf & GetApplicationInfo() & vbCrLf, "Information")
                End If
            End If

            If (writer IsNot Nothing) Then
                writer.Write(Message & vbCrLf, EntryType.ToString())
                writer.Flush()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Creating a missing source needs rights to register it, and any failure here reaches the
    ''' caller. The cast converts by numeric value, so LogMessageType members must share values with
    ''' EventLogEntryType.
    ''' </summary>
    Protected Overridable Sub WriteEventLogEntryCore(entry As String, eventType As LogMessageType)

        Dim strAppName As String

        strAppName = FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName

        Using EvtLog As New EventLog
            If Not EventLog.SourceExists(strAppName) Then
                EventLog.CreateEventSource(strAppName, "Application")
            End If
            EvtLog.Source = strAppName
            EvtLog.WriteEntry(entry, CType(eventType, EventLogEntryType))
        End Using
    End Sub

#Region "Analytics"

    ''' <summary>
    ''' This will set the Countly Config with the relevent correct settings to start collecting data.
    ''' </summary>
    Public Shared Sub SetUpCountlyConfig()

        ' With a non-blank key, Countly is initialised with the fixed server URL and the title-bar
        ' version; a blank key throws, and every exception is passed on to the caller.
        Try
            If FENSALIXBlankLibrary.IsBlank(CountlyAppKey) = False Then
                Dim Analytics As New CountlySDK.Entities.CountlyConfig
                With Analytics
                    .serverUrl = CountlyServerURL
                    .appKey = CountlyAppKey
                    .appVersion = FENSALIXVersionLibrary.GetVersionForTitleBar()
                End With
                CountlySDK.Countly.Instance.Init(Analytics)
            Else
                Throw New Exception("Could not connect to countly,AppKey is missing")
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region


End Class

''' <summary>
''' CustomApplicationInfo starts as Nothing, so unless a handler sets text, GetApplicationInfoCore
''' adds no custom section.
''' </summary>
Public Class FENSALIXCustomApplicationLogInfo
    Inherits EventArgs

    Public Sub New()
        CustomApplicationInfo = Nothing
    End Sub
    Public Property CustomApplicationInfo As String

End Class

''' <summary>
''' SendExceptionToCountly keeps this type and its subclasses off the dashboard.
''' </summary>
Public Class FENSALIXBusinessException
    Inherits Exception

    Public Sub New(Message As String, innerException As Exception)
        MyBase.New(Message, innerException)
    End Sub
    Public Sub New(Message As String)
        MyBase.New(Message)
    End Sub

End Class

Public Class FENSALIXDataAccessException
    Inherits FENSALIXTechnicalException

    Private m_SQL As String
    Public Property cmd As DbCommand
    ''' <summary>
    ''' Every construction writes the message, SQL and inner stack trace to FENSALIXTrace, whether
    ''' or not the exception is logged later.
    ''' </summary>
    Public Sub New(Message As String, SQL As String, innerException As Exception, Optional cmd As DbCommand = Nothing)
        MyBase.New(Message, innerException)
        Me.m_SQL = SQL
        Me.cmd = cmd
        Dim strStack As String = ""
        ' Only the inner exception's stack trace is traced; with no inner exception the trace
        ' holds just the message and SQL.
        If (innerException IsNot Nothing) Then
            strStack = vbCrLf & "StackTrace: " & vbCrLf & innerException.StackTrace
        End If
        FENSALIXTrace.TraceMessage(Message & vbCrLf & "SQL: " & vbCrLf & SQL & strStack)
    End Sub

    Public ReadOnly Property SQL As String
        Get
            Return m_SQL
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when no command or connection was supplied.
    ''' </summary>
    Public ReadOnly Property ConnectionString As String
        Get
            Dim strConnectionString As String
            If (cmd IsNot Nothing) AndAlso (cmd.Connection IsNot Nothing) Then
                strConnectionString = cmd.Connection.ConnectionString
            Else
                strConnectionString = ""
            End If
            Return strConnectionString
        End Get
    End Property

End Class

''' <summary>
''' Derives from FENSALIXBusinessException, so it is kept off the Countly dashboard and its Message
''' carries the broken rules.
''' </summary>
Public Class FENSALIXDataValidationException
    Inherits FENSALIXBusinessException

    Private m_lstRules As FENSALIXBrokenRulesList

    Public Sub New(Message As String, Rules As FENSALIXBrokenRulesList, innerException As Exception)
        MyBase.New(Message, innerException)
        m_lstRules = Rules
    End Sub

    Public Property Rules As FENSALIXBrokenRulesList
        Get
            Return m_lstRules
        End Get
        Set
            m_lstRules = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the inner message instead of the whole list of broken rules.
    ''' </summary>
    ''' <returns>String containing the Inner Message of the exception rather than the whole Broken Rules list</returns>
    Public ReadOnly Property InnerMessage As String
        Get
            Return MyBase.Message
        End Get
    End Property
    ''' <summary>
    ''' For example, "Save failed" becomes "Save failed", two line breaks, then the summarised rules
    ''' text. Rules must not be Nothing when this is read, and the logging formatters include this
    ''' full text.
    ''' </summary>
    Public Overrides ReadOnly Property Message As String
        Get
            Return MyBase.Message & vbCrLf & vbCrLf & Rules.SummariseBrokenRules().GetBrokenRulesText()
        End Get
    End Property

End Class
''' <summary>
''' Derives from FENSALIXBusinessException, so Countly records it without sending it to the
''' dashboard.
''' </summary>
Public Class FENSALIXPermissionException
    Inherits FENSALIXBusinessException

    Public Sub New(Message As String, innerException As Exception)
        MyBase.New(Message, innerException)
    End Sub

End Class

''' <summary>
''' Base for technical failures such as FENSALIXDataAccessException; the parameterless constructor
''' supplies a generic message.
''' </summary>
Public Class FENSALIXTechnicalException
    Inherits Exception
    Public Sub New()
        MyBase.New("Technical error occurred in the application.")
    End Sub
    Public Sub New(Message As String)
        MyBase.New(Message)
    End Sub

    Public Sub New(Message As String, innerException As Exception)
        MyBase.New(Message, innerException)
    End Sub

End Class
