''' <summary>
''' Keeps per-thread lists of named execution contexts and screen names that other code can query
''' while work runs. Each instance is a scope: the constructor, AddContextStrings and
''' AddScreenToContext push names onto the current thread's shared lists, and Dispose removes
''' exactly the names that instance added, so a Using block marks the context for its duration.
''' Names already present are not recorded, so nested scopes with the same name leave removal to the
''' outermost one. Because the lists are thread-static, an instance must be disposed on the thread
''' that created it for its names to leave the right list.
''' </summary>
Public Class CCCExecutionContext
    Implements IDisposable

    ''' <summary>
    ''' ThreadStatic fields get no per-thread initializer, so they start as Nothing on every thread
    ''' and are created lazily by the properties below.
    ''' </summary>
    <ThreadStatic> Private Shared m_listExecutionContext As List(Of String)
    <ThreadStatic> Private Shared m_listScreenNameContext As List(Of String)

    Private Shared ReadOnly Property ExecutionContext As List(Of String)
        Get
            If m_listExecutionContext Is Nothing Then
                m_listExecutionContext = New List(Of String)
            End If
            Return m_listExecutionContext
        End Get
    End Property

    Private Shared ReadOnly Property ScreenNameContext As List(Of String)
        Get
            If m_listScreenNameContext Is Nothing Then
                m_listScreenNameContext = New List(Of String)
            End If
            Return m_listScreenNameContext
        End Get
    End Property

    Private Shared Sub Remove(ByVal ContextName As String)
        ExecutionContext.Remove(ContextName)
    End Sub

    Private Shared Sub RemoveScreen(ByVal ScreenName As String)
        ScreenNameContext.Remove(ScreenName)
    End Sub

    Private Shared Sub Add(ByVal ContextName As String)
        ExecutionContext.Add(ContextName)
    End Sub

    Private Shared Sub AddScreen(ByVal ScreenName As String)
        ScreenNameContext.Add(ScreenName)
    End Sub

    Public Shared Function Contains(ByVal ContextName As String) As Boolean
        Return ExecutionContext.Contains(ContextName)
    End Function

    Public Shared Function ContainsWhere(ByVal ContextNameLike As String) As Boolean
        Return ExecutionContext.Where(Function(str) str.IsLike(ContextNameLike)).Count > 0
    End Function

    Public Shared Function IsInAPICall() As Boolean
        Return ContainsWhere("/api/*")
    End Function

    Public Shared Function ContainsScreen(ByVal ScreenName As String) As Boolean
        Return ScreenNameContext.Contains(ScreenName)
    End Function

    Public Shared Function GetCurrentContexts() As String()
        Return ExecutionContext.ToArray()
    End Function

    Public Shared Function GetCurrentScreens() As String()
        Return ScreenNameContext.ToArray()
    End Function

    ''' <summary>
    ''' Prefix matching ignores case, and results keep the order in which the contexts were added.
    ''' </summary>
    Public Shared Function GetCurrentContextsWithPrefix(ByVal Prefix As String) As String()
        Dim list As New List(Of String)
        For Each s In CCCExecutionContext.GetCurrentContexts
            If s.StartsWith(Prefix, StringComparison.OrdinalIgnoreCase) Then
                list.Add(s)
            End If
        Next
        Return list.ToArray
    End Function

    'Returns the first context with a given prefix or nothing
    Public Shared Function FindCurrentContextWithPrefix(ByVal Prefix As String) As String
        For Each s In CCCExecutionContext.GetCurrentContexts
            If s.StartsWith(Prefix, StringComparison.OrdinalIgnoreCase) Then
                Return s
            End If
        Next
        Return Nothing
    End Function

    'Returns the first context with a given prefix, with the prefix removed, or nothing
    Public Shared Function FindCurrentContextWithPrefixRemoved(ByVal Prefix As String) As String
        ' E.g. prefix "Job:" and context "job:42" give "42", since the match ignores case and
        ' Len(Prefix) characters are cut off the front.
        For Each s In CCCExecutionContext.GetCurrentContexts
            If s.StartsWith(Prefix, StringComparison.OrdinalIgnoreCase) Then
                Return s.Substring(Len(Prefix))
            End If
        Next
        Return Nothing
    End Function

    Public Shared Function ContainsAny(ByVal Contexts As String) As Boolean
        ' An empty or null list counts as satisfied, so callers with no restriction always pass;
        ' otherwise any single current context found in the comma-separated string is enough.
        If Len(Contexts) = 0 Then Return True
        For Each s In GetCurrentContexts()
            If CCCStringLibrary.IsStringContainedInCSVString(Contexts, s) Then Return True
        Next
        Return False
    End Function

    Public Shared Function ContainsAnyScreen(ByVal Screens As String) As Boolean
        ' Same rule for screens: empty means no restriction.
        If Len(Screens) = 0 Then Return True
        For Each s In GetCurrentScreens()
            If CCCStringLibrary.IsStringContainedInCSVString(Screens, s) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Only the names this instance itself added; Dispose removes these and nothing else.
    ''' </summary>
    Private m_lstContextsThatNeedRemovingWhenFinished As New List(Of String)
    Private m_lstScreensThatNeedRemovingWhenFinished As New List(Of String)

    Public Sub New(ByVal ParamArray ContextNames() As String)
        ' At least one name is required, checked through CCCCheck.CheckCondition.
        CCCCheck.CheckCondition(Not ContextNames Is Nothing AndAlso ContextNames.Length > 0, "Must be at least one string passed in for ContextNames")
        AddContextStrings(ContextNames)
    End Sub

    Public Sub AddContextStrings(ByVal ParamArray ContextNames() As String)
        For Each ContextName In ContextNames
            ' A name already active (e.g. from an enclosing scope) is skipped and not recorded, so
            ' disposing this scope leaves it in place for the outer owner.
            If Not Contains(ContextName) Then
                m_lstContextsThatNeedRemovingWhenFinished.Add(ContextName)
                Add(ContextName)
            End If
        Next
    End Sub

    Public Sub AddScreenToContext(ByVal ScreenName As String)
        If Not ContainsScreen(ScreenName) Then
            m_lstScreensThatNeedRemovingWhenFinished.Add(ScreenName)
            AddScreen(ScreenName)
        End If
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                For Each ContextName In m_lstContextsThatNeedRemovingWhenFinished
                    Remove(ContextName)
                Next
                For Each ScreenName In m_lstScreensThatNeedRemovingWhenFinished
                    RemoveScreen(ScreenName)
                Next
            End If
        End If
        ' Set even when disposing is False, so any later Dispose call does nothing.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
