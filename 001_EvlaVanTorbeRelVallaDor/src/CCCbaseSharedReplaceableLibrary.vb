Imports System.Threading

''' <summary>
''' Shared fields exist once per closed generic type, so each T has its own global and per-thread
''' instance.
''' </summary>
Public Class CCCbaseSharedReplaceableLibrary(Of T As {New, IDisposable})
    Implements IDisposable

    ''' <summary>
    ''' This is the singleton object that is used for the global instance
    ''' unless there is a per-thread (local) instance, in which case that
    ''' one is used instead.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared m_Instance As T = Nothing

    ''' <summary>
    ''' Guards creation of the global instance.
    ''' </summary>
    Private Shared ReadOnly m_InstanceLock As New Object()

    ''' <summary>
    ''' This exists to allow one-off instances to be setup.
    ''' This can be used if need to written using this library but for some
    ''' reason need to be able to run at the same time.
    ''' </summary>
    ''' <remarks></remarks>
    <ThreadStatic()> Private Shared m_LocalInstance As T = Nothing

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        ''' Everything gets defaulted by VB.
        If UseAsLocalInstance Then
            SetAsLocalInstance()
        End If
    End Sub


    Public Shared Function GetInstance() As T
        ''' Checks to see if there is a Global Instance and if not then creates a new object.
        SyncLock CCCbaseSharedReplaceableLibrary(Of T).m_InstanceLock
            If CCCbaseSharedReplaceableLibrary(Of T).m_Instance Is Nothing Then
                ' Created on first use even when this thread has a local instance.
                CCCbaseSharedReplaceableLibrary(Of T).m_Instance = FENSALIXObjectFactory.CreateObject(Of T)()
            End If
        End SyncLock

        ''' Then it returns the local instance if there is one or if not then it returns the Global Instance.
        If CCCbaseSharedReplaceableLibrary(Of T).m_LocalInstance IsNot Nothing Then
            ' Being thread-static, the local instance overrides the global only on the thread that
            ' set it.
            Return CCCbaseSharedReplaceableLibrary(Of T).m_LocalInstance
        Else
            Return CCCbaseSharedReplaceableLibrary(Of T).m_Instance
        End If
    End Function

    Public Shared Sub SetInstance(ByVal NewGlobalInstance As T)
        CCCbaseSharedReplaceableLibrary(Of T).m_Instance = NewGlobalInstance
    End Sub


    ''' <summary>
    ''' Clears whichever local instance the calling thread holds, even one set by another object.
    ''' </summary>
    Public Sub RemoveLocalInstance()
        CCCbaseSharedReplaceableLibrary(Of T).m_LocalInstance = Nothing
    End Sub

    ''' <summary>
    ''' Define this instance as the local instance. This will override and
    ''' Global instance for just this object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetAsLocalInstance()
        ' The cast only succeeds when T is this class or derives from it.
        CCCbaseSharedReplaceableLibrary(Of T).m_LocalInstance = CType(CObj(Me), T)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ''' This just removes the instance, but it could do more.
        RemoveLocalInstance()
    End Sub
End Class
