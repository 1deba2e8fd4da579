Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Shared state for the whole application: one current working context and a separate help
''' context. Once Initialise has run, requests are applied on timer ticks rather than at once.
''' </summary>
Public Class FENSALIXApplicationContext

#Region " Private members "
    Private Shared m_CurrentContext As ICCCApplicationContext = Nothing
    Private Shared m_strCurrentContextUniqueString As String
    Private Shared m_CurrentHelpContext As ICCCApplicationContext = Nothing
    Private Shared m_NextContext As ICCCApplicationContext
    Private Shared m_NextContextPending As Boolean

    'The timer used to throttle the changing of the current context
    Private Shared WithEvents m_Timer As System.Windows.Forms.Timer
#End Region

#Region " Public methods, properties and events "

    Public Shared ReadOnly Property GetCurrentContext() As ICCCApplicationContext
        Get
            Return m_CurrentContext
        End Get
    End Property

    Public Shared ReadOnly Property GetCurrentHelpContext() As ICCCApplicationContext
        Get
            Return m_CurrentHelpContext
        End Get
    End Property

    Public Shared ReadOnly Property GetCurrentContextType() As ContextType
        Get
            Return GetContextType(GetCurrentContext)
        End Get
    End Property

    Public Shared Function GetContextType(ByVal Context As ICCCApplicationContext) As ContextType
        Dim [ctype] As ContextType

        If Context Is Nothing Then
            [ctype] = ContextType.NoContext
        Else
            [ctype] = Context.GetContextType
            If [ctype] = ContextType.HasContext Then
                ' A default context with no data source ID or no description is treated as no
                ' context.
                If Context.DataSourceID = Guid.Empty Then [ctype] = ContextType.NoContext
                If Len(Context.ContextDescription) = 0 Then [ctype] = ContextType.NoContext
            End If

        End If
        Return [ctype]
    End Function

    Public Shared Sub Initialise(ByVal Timer As System.Windows.Forms.Timer)
        'The timer is used to throttle calls to SetCurrentContext
        m_Timer = Timer
        ' Each request waits this many milliseconds. A newer request within the wait replaces
        ' the older one.
        m_Timer.Interval = 200
    End Sub

    Private Shared Sub m_Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Timer.Tick
        If m_NextContextPending Then
            ' The pending request is copied and cleared before it is applied. A ContextChanged
            ' or HelpContextChanged handler that calls SetCurrentContext re-arms the pending
            ' flag, and the check below then keeps the timer running for it.
            Dim NextContext As ICCCApplicationContext = m_NextContext
            m_NextContextPending = False
            m_NextContext = Nothing
            SetCurrentContextCore(NextContext)
        End If
        If Not m_NextContextPending Then
            m_Timer.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Before Initialise, requests are applied synchronously. After it, Nothing and every type
    ''' except exactly FENSALIXEmptyParentForm are deferred, and FENSALIXEmptyParentForm itself
    ''' is dropped. For example, three calls 50 ms apart apply only the third, 200 ms after it.
    ''' </summary>
    Public Shared Sub SetCurrentContext(ByVal NewCurrentContext As ICCCApplicationContext)
        'SetCurrentContext should not directly change the current application context - to allow it to operate quickly, 
        ' it is best that we perform the switch asyncronously
        'SetCurrentContext(Nothing) is used to allow a form to announce that it is no longer the current context
        ' So we do not throttle SetCurrentContext when it is called with Nothing
        If m_Timer Is Nothing Then
            SetCurrentContextCore(NewCurrentContext)
        ElseIf (NewCurrentContext Is Nothing) OrElse _
        (NewCurrentContext.GetType IsNot GetType(FENSALIXEmptyParentForm)) Then

            ' in any other case, when first called, 
            ' set the call in motion, and start waiting 
            m_NextContext = NewCurrentContext
            m_NextContextPending = True
            m_Timer.Interval = 200
            ' Stopping before starting restarts the countdown, so only the last request in a
            ' burst is applied.
            m_Timer.Stop()
            m_Timer.Start()
        End If
    End Sub

    Public Shared Sub ClearCurrentContext()
        'Do absolutely nothing other that reset current context to nothing
        m_CurrentContext = Nothing
        ' No ContextChanged is raised here, so listeners keep the old context until the next
        ' change.
        m_strCurrentContextUniqueString = "ClearedCurrentContext"
    End Sub

    Private Shared Sub SetCurrentContextCore(ByVal NewCurrentContext As ICCCApplicationContext)

        If NewCurrentContext Is Nothing Then
            FENSALIXTrace.TraceMessage("SetCurrentContext called: Nothing")
        Else
            FENSALIXTrace.TraceMessage("SetCurrentContext called: {0}", NewCurrentContext.ContextDescription)
        End If

        ' An invisible context changes neither the current context nor the help context.
        If (NewCurrentContext Is Nothing) OrElse NewCurrentContext.IsVisible Then
            'Did the context come from the main form ? If so, just do a find context
            If (NewCurrentContext Is Nothing) OrElse NewCurrentContext Is BrivaBexLibrary.MainForm Then
                FindContext()
            Else
                'OK. Before we set the current context, we need to make sure that the context is of a type i.e. whether
                'the context is open or not if it is a default context type, or whether it is ignored
                If NewCurrentContext.IsFloatingWindow Then
                    'Floating windows do not get to set current context, so do nothing.
                    Exit Sub
                Else
                    Dim CurrentContextType As ContextType
                    CurrentContextType = GetContextType(NewCurrentContext)
                    If CurrentContextType = ContextType.HasContext Then
                        ' We need to establish if this context should change the current context
                        EnsureContextIsUpdated(NewCurrentContext)
                    ElseIf CurrentContextType = ContextType.NoContext Then
                        ' We need to establish if this context should change the current context
                        EnsureContextIsUpdated(NewCurrentContext)
                    ElseIf CurrentContextType = ContextType.IgnoreMeImNotHere Or CurrentContextType = ContextType.IgnoreMeImNotHereEvenForHelp Then
                        'This context has asked to be ignored, so we need to find its calling context
                        'and this context becomes the overriding current context in terms of what is passd to help
                        Dim OldCurrentContext As ICCCApplicationContext = GetCurrentContext
                        ' Skip up the calling chain past contexts that ask to be ignored. An
                        ' IgnoreMeImNotHereEvenForHelp caller stops the walk and becomes the
                        ' current context.
                        Dim CallingContext As ICCCApplicationContext = NewCurrentContext.GetCallingContext
                        Do While (CallingContext IsNot Nothing) AndAlso (GetContextType(CallingContext) = ContextType.IgnoreMeImNotHere)
                            CallingContext = CallingContext.GetCallingContext
                        Loop
                        ' If the chain runs out, the old context is kept unless it is empty or
                        ' itself ignored.
                        If (CallingContext IsNot Nothing) AndAlso (GetContextType(CallingContext) <> ContextType.IgnoreMeImNotHere) Then
                            EnsureContextIsUpdated(CallingContext)
                        ElseIf (OldCurrentContext Is Nothing) OrElse (GetContextType(OldCurrentContext) = ContextType.IgnoreMeImNotHere) Then
                            'corner case
                            FindContext()
                        End If
                    End If
                End If
            End If
            ' Even an ignored context becomes the help context. Only
            ' IgnoreMeImNotHereEvenForHelp is excluded. HelpContextChanged is raised even when
            ' the help context has not changed.
            If GetContextType(NewCurrentContext) <> ContextType.IgnoreMeImNotHereEvenForHelp Then
                If NewCurrentContext Is Nothing Then
                    ' For Nothing, help follows the active MDI child. If that child is
                    ' excluded from help, or there is none, the help context becomes Nothing.
                    Dim TestHelpContext As CCCbaseForm = FindCurrentContextForm()
                    If GetContextType(TestHelpContext) <> ContextType.IgnoreMeImNotHereEvenForHelp Then
                        NewCurrentContext = TestHelpContext
                    End If
                End If
                m_CurrentHelpContext = NewCurrentContext
                RaiseEvent HelpContextChanged(NewCurrentContext, New EventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the main form's active MDI child counts. The result is Nothing if there is no main
    ''' form or the child is not a CCCbaseForm.
    ''' </summary>
    Public Shared Function FindCurrentContextForm() As CCCbaseForm
        Dim oForm As CCCbaseForm = Nothing

        If BrivaBexLibrary.MainForm Is Nothing Then
            Exit Function
        End If

        ' 1) Find active child form
        oForm = TryCast(BrivaBexLibrary.MainForm.ActiveMdiChild, CCCbaseForm)

        Return oForm
    End Function


    Public Shared Function FindCurrentContextChildForm() As CCCbaseForm
        Dim oForm As CCCbaseForm

        oForm = FindCurrentContextForm()

        'Now, having found an active form, iterate down to find the actually active child form for which this form might 
        ' be a parent
        If oForm Is Nothing Then
        Else
            oForm = oForm.FindTopLevelChildForm
        End If
        Return oForm
    End Function

    ''' <summary>
    ''' Returns "FormName.ControlName", only the form name, or an empty string when no form is
    ''' found.
    ''' </summary>
    Public Shared Function GetCurrentContextChildFormInfo() As String
        Dim info As StringBuilder = New StringBuilder
        Dim childForm As CCCbaseForm = FindCurrentContextChildForm()

        ' If child form couldn't be found with current UI logic try regular MDI child properties, in case somewhere has been left out
        If childForm Is Nothing Then
            ' Form.ActiveForm may be a dialog outside the MDI frame.
            childForm = TryCast(Form.ActiveForm, CCCbaseForm)
        End If

        If childForm IsNot Nothing Then
            info.Append(childForm.Name)
            If childForm.ActiveControl IsNot Nothing Then
                info.Append(".").Append(childForm.ActiveControl.Name)
            End If
        End If

        Return info.ToString

    End Function


    Public Shared Sub FindContext()
        'FindContext should be attempting to unearth the context from the console that should be the
        ' current one
        FENSALIXTrace.TraceMessage("No context present, attempting to locate form that should be current context")

        Dim FormForContext As CCCbaseForm = FindCurrentContextForm()
        If FormForContext Is Nothing Then
            'did not find a form, so clear the current context to nothing unless we had already done so
            ' by vitue of a dialog or a form that closed.
            'Further properly, we should throw a rattle and go into the debugger,
            ' because there SHOULD always be a current form worth being in context for, 
            ' and otherwise, it suggests that something needed to mark this context as "Ignored me"  
            ' in context type
            If (m_CurrentContext IsNot Nothing) AndAlso TypeOf (m_CurrentContext) Is Form AndAlso _
            CType(m_CurrentContext, Form).Visible AndAlso Not m_CurrentContext.IsFloatingWindow Then
                'We should continue to work with our exist good context
            Else
                EnsureContextIsUpdated(Nothing)
            End If
        ElseIf (GetContextType(FormForContext) = ContextType.IgnoreMeImNotHere) Then
            'Do absolutely nothing!  We remain the victim for current context but we tell help that the user is 
            ' not working there.
        Else
            FormForContext = FormForContext.FindTopLevelChildFormWithContext()

            If FormForContext Is Nothing Then
                'We perhaps have no form at all, e.g. when getting context after shutting down an entire branch of forms,
                ' and we can make everythinf OK by simply allowing the previous context to remain.
            Else
                EnsureContextIsUpdated(FormForContext)
            End If
        End If
    End Sub

    ''' <summary>
    ''' ContextChanged fires only when the unique string changes. Another object with the same
    ''' unique string does not replace the stored context.
    ''' </summary>
    Private Shared Sub EnsureContextIsUpdated(ByVal NewContext As ICCCApplicationContext)
        If (NewContext Is Nothing) And (m_CurrentContext IsNot Nothing) Then
            m_CurrentContext = Nothing
            m_strCurrentContextUniqueString = String.Empty
            RaiseEvent ContextChanged(GetCurrentContext, New EventArgs)
        ElseIf (NewContext IsNot Nothing) And (m_CurrentContext Is Nothing) Then
            m_CurrentContext = NewContext
            m_strCurrentContextUniqueString = GetUniqueStringFromContext(NewContext)
            RaiseEvent ContextChanged(GetCurrentContext, New EventArgs)
        ElseIf ((NewContext Is Nothing) And (m_CurrentContext Is Nothing)) OrElse
                GetUniqueStringFromContext(NewContext) = m_strCurrentContextUniqueString Then
            ' Both null, or both have the same unique description
            '  do no more
        Else
            m_CurrentContext = NewContext
            m_strCurrentContextUniqueString = GetUniqueStringFromContext(NewContext)
            RaiseEvent ContextChanged(GetCurrentContext, New EventArgs)
        End If
    End Sub


    Private Shared Function GetUniqueStringFromContext(ByVal context As ICCCApplicationContext) As String
        If context Is Nothing Then
            Return ""
        Else
            ' The type is part of the key, so a context whose type changes counts as a new
            ' context.
            Return context.GetUniqueStringForContext & "_" & GetContextType(context)
        End If
    End Function

    Public Shared Event ContextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Shared Event HelpContextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

End Class
