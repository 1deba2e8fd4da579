' Stands in for System.ServiceProcess.ServiceController over the service list of ServiceStore.vb: starting or
' stopping a service sets its recorded status (no program is run).

Public Enum ServiceControllerStatus
    Stopped = 1
    StartPending = 2
    StopPending = 3
    Running = 4
    ContinuePending = 5
    PausePending = 6
    Paused = 7
End Enum

Public Class TimeoutException
    Inherits SystemException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

Public Class ServiceController
    Implements IDisposable

    Public Sub New(ByVal Name As String)
        ServiceName = Name
    End Sub

    Public ReadOnly Property ServiceName As String

    Public Shared Function GetServices() As ServiceController()
        Dim list As New List(Of ServiceController)
        For Each node As Xml.XmlElement In ServiceStore.Load().DocumentElement.SelectNodes("service")
            list.Add(New ServiceController(node.GetAttribute("name")))
        Next
        Return list.ToArray()
    End Function

    Private Function Node(ByVal Doc As Xml.XmlDocument) As Xml.XmlElement
        Dim n As Xml.XmlElement = ServiceStore.Find(Doc, ServiceName)
        If n Is Nothing Then Throw New InvalidOperationException("Service " & ServiceName & " was not found on computer '.'.")
        Return n
    End Function

    Public ReadOnly Property Status As ServiceControllerStatus
        Get
            Return CType(CInt(Node(ServiceStore.Load()).GetAttribute("status")), ServiceControllerStatus)
        End Get
    End Property

    Private Sub SetStatus(ByVal Value As ServiceControllerStatus)
        Dim doc As Xml.XmlDocument = ServiceStore.Load()
        Node(doc).SetAttribute("status", CInt(Value).ToString())
        ServiceStore.Save(doc)
        ServiceStore.Record(ServiceName & " -> " & Value.ToString())
    End Sub

    Public Sub Start()
        If Status <> ServiceControllerStatus.Stopped Then Throw New InvalidOperationException("Cannot start service " & ServiceName & " on computer '.'.")
        SetStatus(ServiceControllerStatus.Running)
    End Sub

    Public Sub [Stop]()
        SetStatus(ServiceControllerStatus.Stopped)
    End Sub

    Public Sub WaitForStatus(ByVal DesiredStatus As ServiceControllerStatus, ByVal Timeout As TimeSpan)
        Dim until As DateTime = DateTime.Now.Add(Timeout)
        While Status <> DesiredStatus
            If DateTime.Now > until Then Throw New TimeoutException("Time out has expired and the operation has not been completed.")
            Threading.Thread.Sleep(250)
        End While
    End Sub

    Public Sub Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
