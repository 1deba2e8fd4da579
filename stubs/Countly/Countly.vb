' Stands in for the Countly analytics SDK (CountlySDK), which no package registry here serves.
' It keeps what the program records (sessions, events, exceptions) in memory and writes each to
' System.Diagnostics.Trace; it sends nothing to an analytics server.

Namespace Entities
    ''' <summary>The settings the program gives Countly.Instance.Init.</summary>
    Public Class CountlyConfig
        Public Property serverUrl As String
        Public Property appKey As String
        Public Property appVersion As String
    End Class
End Namespace

''' <summary>Name/value pairs sent with an event.</summary>
Public Class Segmentation
    Public ReadOnly Property Values As New Dictionary(Of String, String)
    Public Sub Add(name As String, value As String)
        Values(name) = value
    End Sub
End Class

''' <summary>One thing recorded: a session start or end, an event or an exception.</summary>
Public Class CountlyRecord
    Public Property Kind As String
    Public Property Name As String
    Public Property Count As Integer
    Public Property Sum As Double
    Public Property Details As Dictionary(Of String, String)
    Public Property Time As DateTime
End Class

Namespace CountlyCommon
    Public Class CountlyBase
        Private Shared ReadOnly m_Records As New List(Of CountlyRecord)

        Public ReadOnly Property Config As Entities.CountlyConfig
        Public ReadOnly Property SessionStarted As Boolean

        Public Sub Init(config As Entities.CountlyConfig)
            If config Is Nothing Then Throw New ArgumentNullException(NameOf(config))
            If String.IsNullOrEmpty(config.appKey) Then Throw New ArgumentException("appKey is required", NameOf(config))
            _Config = config
        End Sub

        Public Sub SessionBegin()
            _SessionStarted = True
            Add(New CountlyRecord With {.Kind = "SessionBegin", .Name = If(_Config?.appVersion, "")})
        End Sub

        Public Sub SessionEnd()
            _SessionStarted = False
            Add(New CountlyRecord With {.Kind = "SessionEnd", .Name = If(_Config?.appVersion, "")})
        End Sub

        Public Shared Sub RecordEvent(key As String, count As Integer, sum As Double, segmentation As Segmentation)
            If Countly.Instance.Config Is Nothing Then Return ' not initialised: nothing is recorded
            Add(New CountlyRecord With {.Kind = "Event", .Name = key, .Count = count, .Sum = sum,
                .Details = If(segmentation Is Nothing, New Dictionary(Of String, String), New Dictionary(Of String, String)(segmentation.Values))})
        End Sub

        Public Shared Sub RecordException(message As String, stackTrace As String, segmentation As Dictionary(Of String, String), unhandled As Boolean)
            If Countly.Instance.Config Is Nothing Then Return ' not initialised: nothing is recorded
            Dim details As New Dictionary(Of String, String)
            If segmentation IsNot Nothing Then
                For Each kv In segmentation : details(kv.Key) = kv.Value : Next
            End If
            details("StackTrace") = stackTrace
            Add(New CountlyRecord With {.Kind = If(unhandled, "Exception", "HandledException"), .Name = message, .Count = 1, .Details = details})
        End Sub

        ''' <summary>Everything recorded so far, oldest first.</summary>
        Public Shared Function GetRecords() As CountlyRecord()
            SyncLock m_Records
                Return m_Records.ToArray()
            End SyncLock
        End Function

        Private Shared Sub Add(record As CountlyRecord)
            record.Time = DateTime.UtcNow
            SyncLock m_Records
                m_Records.Add(record)
            End SyncLock
            System.Diagnostics.Trace.WriteLine(String.Format("Countly {0}: {1}", record.Kind, record.Name))
        End Sub
    End Class
End Namespace

''' <summary>The one Countly instance of the program.</summary>
Public Class Countly
    Inherits CountlyCommon.CountlyBase

    Public Shared ReadOnly Property Instance As New Countly()
End Class
