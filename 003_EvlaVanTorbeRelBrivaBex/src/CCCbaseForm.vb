' Base form that ties each screen into the application's context, permission, appearance and
' child-form handling. On load it hooks tab-change handlers, applies the standard appearance,
' starts feature-usage timing, sets the tab order and creates an optional drag-drop handler. On
' show it checks the user's permission to open the form, and on close it stops the background
' worker and logs usage. Child forms open one at a time: the caller stores its focus and disables
' its controls, the child goes inside a CCCContainerForm hosted in the original calling form, and
' the child's FormClosed handler undoes all of that. Context queries answer from the one grid
' found on the form, cached until the selected tab changes, and resizes pass down the child chain
' as a size delta.
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.EditControls

Imports EvlaVan.TorbeRel.VallaDor
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports System.Reflection.MethodBase

''' <summary>
''' Forms link into a chain through CallingForm (towards the root) and ChildForm (towards the newest
''' child), and most members below walk that chain.
''' </summary>
Public Class CCCbaseForm
  Implements ICCCApplicationContext
  Implements ICCCAutoTabOrder

  ''' <summary>
  ''' Win32 message for a right mouse button press in the non-client area, such as the title bar;
  ''' WndProc intercepts it to show the Dock menu.
  ''' </summary>
  Public Const WM_NCRBUTTONDOWN As Integer = &HA4

#Region " Class Variables "

  ''' <summary>
  ''' Created on the first title-bar right click that is allowed to dock, and reused after that.
  ''' </summary>
  Private m_RightClickTitleBarMenu As ContextMenuStrip = Nothing
  Private m_DragDropHandler As CCCbaseDragDropHandler = Nothing

  ''' <summary>
  ''' Raised from OnCreateDragDropHandler; a subscriber supplies a handler by setting it on the
  ''' event args.
  ''' </summary>
  Public Event CreateDragDropHandler(sender As Object, e As DragDropHandlerEventArgs)

#End Region


  ''' <summary>
  ''' True only when this form is the root of its calling chain, is floating (neither it nor the
  ''' root is an MDI child), and the application's main form is a CCCbaseMainForm other than this
  ''' form. Child forms hosted inside a caller therefore never offer docking.
  ''' </summary>
  Private ReadOnly Property AllowDock() As Boolean
    Get
      Dim container As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
      Dim form As CCCbaseForm = Me.FindOriginalCallingForm()

      Return (form IsNot Nothing AndAlso form.IsFloatingWindow AndAlso form Is Me) AndAlso container IsNot Nothing AndAlso
             container IsNot Me
    End Get
  End Property

  ''' <summary>
  ''' AllowDock is checked again at click time because the state can change while the menu is open;
  ''' when it holds, the root form docked here is this form itself.
  ''' </summary>
  Private Sub RightClickTitleBarMenu_DockClick(sender As Object, e As EventArgs)
    If AllowDock Then
      Dim container As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
      If container IsNot Nothing Then
        Dim form As CCCbaseForm = FindOriginalCallingForm()
        If form IsNot Nothing Then
          container.DockForm(form)
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Builds the single-item menu once. Later calls find the field already set and reuse the strip,
  ''' so the Click handler is attached only once.
  ''' </summary>
  Private Sub SetupRightClickTitleBarMenu()
    If Me.m_RightClickTitleBarMenu Is Nothing Then
      m_RightClickTitleBarMenu = New ContextMenuStrip()
      Dim item As ToolStripItem
      If (m_RightClickTitleBarMenu.Items.Count = 0) Then
        item = m_RightClickTitleBarMenu.Items.Add("Dock")

        AddHandler item.Click, AddressOf RightClickTitleBarMenu_DockClick
      End If
    End If
  End Sub

  ''' <summary>
  ''' Whatever handler the last subscriber put into the args is returned; with no subscribers the
  ''' result is Nothing, and OnLoadSafe then skips initialising one.
  ''' </summary>
  Protected Overridable Function OnCreateDragDropHandler() As CCCbaseDragDropHandler
    Dim e As DragDropHandlerEventArgs = CCCObjectFactory.CreateObject(Of DragDropHandlerEventArgs)
    RaiseEvent CreateDragDropHandler(Me, e)
    Return e.DragDropHandler

  End Function


  ''' <summary>
  ''' OnLoadSafe runs before the base OnLoad, so setup is done before Load subscribers run; the
  ''' OK/Cancel swap comes after them and sees any button moves they made. Failures are rethrown
  ''' when debugging is optimised; otherwise they go to HandleFormOnLoadException and the form stays
  ''' open.
  ''' </summary>
  Protected Overrides Sub OnLoad(e As EventArgs)
    Try
      Me.OnLoadSafe(e)
      MyBase.OnLoad(e)
      SwitchOKCancelIfNeeded()
    Catch ex As Exception
      If CCCEnvironmentLibrary.ShouldOptimiseForDebugging() Then
        Throw
      Else
        Me.HandleFormOnLoadException(ex)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Under the new right-hand-side command style, Cancel must end up to the left of OK. Example: OK
  ''' at X=100 and Cancel at X=200 swap to OK at 200 and Cancel at 100. A second call finds OK
  ''' already on the right and leaves the buttons as they are.
  ''' </summary>
  Protected Overridable Sub SwitchOKCancelIfNeeded()

    If BrivaBexStandardAppearanceLibrary.UseNewStyleRHSForCommands Then
      Dim cmdOK As UIButton = CCCFormLibrary.FindControl(Of UIButton)(Me, "btnOK")
      Dim cmdCancel As UIButton = CCCFormLibrary.FindControl(Of UIButton)(Me, "btnCancel")
      If cmdOK IsNot Nothing AndAlso cmdCancel IsNot Nothing AndAlso cmdOK.Location.X < cmdCancel.Location.X Then
        If Not (Not cmdOK.Visible AndAlso cmdCancel.Visible) Then ' Not if cmdOK is hidden while cmdCancel is visible
          Dim pt As Point = cmdOK.Location
          cmdOK.Location = cmdCancel.Location
          cmdCancel.Location = pt
        End If
      End If
    End If

  End Sub

  ''' <summary>
  ''' Overridable hook; the default shows the exception with this form as owner.
  ''' </summary>
  Protected Overridable Sub HandleFormOnLoadException(ex As Exception)
    CCCMessagePresentation.ShowExceptionMessage(ex, Me, Nothing)
  End Sub

  ''' <summary>
  ''' All setup is skipped in the designer, but the load time is traced in both cases. The tab order
  ''' is set after appearance and scaling have been applied, and the drag-drop handler is
  ''' initialised only when OnCreateDragDropHandler returns one.
  ''' </summary>
  Protected Overridable Sub OnLoadSafe(e As EventArgs)

    Dim Timer As Stopwatch = Stopwatch.StartNew()

    If Not Me.DesignMode Then
      Me.SetupTabChangedHandlers()
      BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
      BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(Me)
      Me.StartFeatureUsage()
      Me.AutoSetTabOrder()
      Dim DragDropHandler As CCCbaseDragDropHandler = Me.OnCreateDragDropHandler()
      If DragDropHandler IsNot Nothing Then
        DragDropHandler.Initialise(Me)
      End If
    End If

    ' The running stopwatch goes to the trace, so the logged time covers all of OnLoadSafe.
    CCCTrace.TraceMessage("Loading form '{0}'", Timer, Name)

  End Sub

  ''' <summary>
  ''' Overridable, so a subclass can replace or skip the call to CCCTabOrderManager; the elapsed
  ''' time is traced.
  ''' </summary>
  Protected Overridable Sub AutoSetTabOrder()
    Dim Timer As Stopwatch = Stopwatch.StartNew()
    CCCTabOrderManager.SetTabOrder(Me)
    Timer.Stop()
    CCCTrace.TraceMessage("Completed SetTabOrder for {0}", Timer, Name)
  End Sub

  ''' <summary>
  ''' The permission check runs after the base OnShown, so a denied form is closed first. The
  ''' message is then shown without an owner because this form is already closing.
  ''' </summary>
  Protected Overrides Sub OnShown(e As EventArgs)
    MyBase.OnShown(e)
    If Not Me.DesignMode Then
      Try
        Me.ThrowExceptionIfFormShouldNotBeOpened()
      Catch ex As Exception
        If CCCEnvironmentLibrary.ShouldOptimiseForDebugging() Then
          Throw
        Else
          Me.Close()
          CCCMessagePresentation.ShowExceptionMessage(ex, Nothing, Nothing)
        End If
      End Try

    End If
  End Sub


  ''' <summary>
  ''' Errors from stopping the worker or logging usage are written to the application log and not
  ''' raised, so they never stop the close.
  ''' </summary>
  Protected Overrides Sub OnClosed(e As EventArgs)
    MyBase.OnClosed(e)
    Try
      Me.StopBackgroundProcessIfRunning()
      Me.CompleteFeatureUsage()
    Catch ex As Exception
      CCCApplicationLoggingLibrary.WriteException(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Read by the calling form's ResizeChildForms: True makes this form grow and shrink with its
  ''' caller; False has it shrunk or moved instead.
  ''' </summary>
  Private m_blnMaximiseWhenOpening As Boolean = True
  <DefaultValue(True), Category("Layout"),
  Description("If True, form will open at size specified by the MaximumSize property (Or by the maximum available space), if False will open at the size specified by the Size property (i.e. Size of the form in the Designer).")>
  Public Property MaximiseWhenOpening() As Boolean
    Get
      Return Me.m_blnMaximiseWhenOpening
    End Get
    Set(ByVal Value As Boolean)
      Me.m_blnMaximiseWhenOpening = Value
    End Set
  End Property

  ''' <summary>
  ''' Size this form should have inside its parent; deltas from the parent accumulate here. It stays
  ''' Nothing until the first user resize or parent-driven resize sets it.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DefaultValue(False)>
  Public Property TargetSize As Size?

  ''' <summary>
  ''' Set by the parent while it sizes this form in code, so this form's OnResize does not replace
  ''' TargetSize with its container's size during that resize.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DefaultValue(False)>
  Public Property SizeIsBegingSetInCode As Boolean = False

  ''' <summary>
  ''' Last size seen by OnResize; it starts as Size.Empty, so the first delta equals the whole size.
  ''' </summary>
  Private OldSize As Size

  Private Const WM_NCPAINT As Integer = &H85
  Private Const WM_IME_NOTIFY As Integer = &H282
  Private Const WM_SIZE As Integer = &H5
  Private Const WM_NCACTIVATE As Integer = &H86
  Private Const WM_MOVE As Integer = &H3
  Private Const WM_PAINT As Integer = &HF
  Private Const SlotLeft As Integer = 2
  Private Const SlotRight As Integer = 27
  Private Const SlotCount As Integer = 28
  Private Colours() As Integer
  Private Brushes() As Integer

  ''' <summary>
  ''' For a resize not made by the parent's code, the container's current size becomes the new
  ''' target. The change from the last seen size then goes to the child chain. Example: 800x600 to
  ''' 850x620 passes a delta of 50x20.
  ''' </summary>
  Protected Overrides Sub OnResize(e As EventArgs)
    MyBase.OnResize(e)
    If Not Me.SizeIsBegingSetInCode Then
      Dim cpForm As CCCContainerForm = CCCContainerForm.GetContainerForm(Me)
      If cpForm IsNot Nothing Then
        Me.TargetSize = cpForm.Size
      End If
    End If
    Dim SizeDelta As Size = Me.Size - Me.OldSize
    Me.ResizeChildForms(SizeDelta)
    Me.OldSize = Me.Size
  End Sub

  ''' <summary>
  ''' Four cases, by whether the child sits in a container and whether it may grow. A growing child
  ''' (resizable container, or sizable border, with MaximiseWhenOpening) gets TargetSize plus the
  ''' delta. Otherwise it is shrunk to fit, or only moved, relative to the root form, and the delta
  ''' is passed on down the chain.
  ''' </summary>
  Public Overridable Sub ResizeChildForms(SizeDelta As Size)

    Dim CallingForm As CCCbaseForm = Me.FindOriginalCallingForm()

    Dim ChildContainer As CCCContainerForm = CCCContainerForm.GetContainerForm(Me.ChildForm)
    Dim CCCBaseChildForm As CCCbaseForm = TryCast(CCCContainerForm.GetContainedForm(Me.ChildForm), CCCbaseForm)

    If ChildContainer IsNot Nothing Then
      If ChildContainer.AllowResize Then
        If CCCBaseChildForm IsNot Nothing AndAlso CCCBaseChildForm.MaximiseWhenOpening Then
          ' First growth starts from the container's current size. Example: a container of 600x400
          ' with a delta of 50x20 becomes 650x420.
          If Not CCCBaseChildForm.TargetSize.HasValue Then
            CCCBaseChildForm.TargetSize = ChildContainer.Size
          End If
          CCCBaseChildForm.TargetSize = CCCBaseChildForm.TargetSize + SizeDelta
          ' The flag is raised around the assignment because the child's OnResize runs during it;
          ' Finally clears the flag even if setting the size throws.
          Try
            CCCBaseChildForm.SizeIsBegingSetInCode = True
            ChildContainer.Size = CCCBaseChildForm.TargetSize.GetValueOrDefault()
          Catch ex As Exception
            Throw
          Finally
            CCCBaseChildForm.SizeIsBegingSetInCode = False
          End Try

        Else
          ' A resizable container whose form does not maximise is shrunk to fit the root form,
          ' then handles the same delta itself.
          CCCFormLibrary.AutoShrinkForm(CallingForm, ChildContainer)
          ChildContainer.ResizeChildForms(SizeDelta)
        End If
      Else
        ' A container that may not be resized is only repositioned relative to the root form.
        CCCFormLibrary.AutoMoveForm(CallingForm, ChildContainer)
        ChildContainer.ResizeChildForms(SizeDelta)
      End If

    ElseIf Me.ChildForm IsNot Nothing Then

      ' Without a container, only Sizable and SizableToolWindow borders can grow; fixed-border
      ' children are moved instead.
      If Me.ChildForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable OrElse Me.ChildForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow Then
        If CCCBaseChildForm IsNot Nothing AndAlso CCCBaseChildForm.MaximiseWhenOpening Then
          If Not CCCBaseChildForm.TargetSize.HasValue Then
            ' The target starts here from the child's own size, not from a container's size.
            CCCBaseChildForm.TargetSize = CCCBaseChildForm.Size
          End If
          CCCBaseChildForm.TargetSize = CCCBaseChildForm.TargetSize + SizeDelta
          Try
            CCCBaseChildForm.SizeIsBegingSetInCode = True
            ' Setting Size runs the child's own OnResize, which passes the delta on to its own
            ' child.
            CCCBaseChildForm.Size = CCCBaseChildForm.TargetSize.GetValueOrDefault()
          Catch ex As Exception
            Throw
          Finally
            CCCBaseChildForm.SizeIsBegingSetInCode = False
          End Try
        Else
          CCCFormLibrary.AutoShrinkForm(CallingForm, Me.ChildForm)
          If CCCBaseChildForm IsNot Nothing Then
            CCCBaseChildForm.ResizeChildForms(SizeDelta)
          End If
        End If
      Else
        CCCFormLibrary.AutoMoveForm(CallingForm, Me.ChildForm)
        If CCCBaseChildForm IsNot Nothing Then
          CCCBaseChildForm.ResizeChildForms(SizeDelta)
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' The debugger attributes keep the debugger from stepping into this method, which runs for every
  ''' window message. A non-client right click with docking allowed shows the Dock menu at the
  ''' cursor and is not passed to the base handling. Every message marks the application as not
  ''' idle.
  ''' </summary>
  <DebuggerNonUserCode()>
  <DebuggerStepThrough()>
  Protected Overrides Sub WndProc(ByRef m As Message)

    If (m.Msg = WM_NCRBUTTONDOWN) AndAlso Me.AllowDock Then
      CCCApplicationEvents.UpdateIsApplicationIdle(False)
      Me.SetupRightClickTitleBarMenu()
      Me.m_RightClickTitleBarMenu.Show(MousePosition)
    Else
      MyBase.WndProc(m)
      CCCApplicationEvents.UpdateIsApplicationIdle(False)
    End If
  End Sub

#Region " CAF Screen Tables "

  ' 19.06.13 WF-897
  ' 25.06.13 WF-906 some changes to use the new screen table
  ' 28.04.2015 WF-2781 a base form can but does not have to be available in CCCScreen
  ' 08.07.2015 WF-2996 adding ScreenID to the base form (GUID)

#Region " Find/Return the screen row "

  ''' <summary>
  ''' Key for the screen-table lookup, ContextName and CreateExecutionContext; it defaults to the
  ''' control Name.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overridable ReadOnly Property ScreenName As String
    Get
      Return Me.Name
    End Get
  End Property

  ''' <summary>
  ''' Falls back to Text when there is no screen row or its caption is Nothing or empty (Len of
  ''' Nothing is 0).
  ''' </summary>
  Public Overridable Function GetScreenCaption() As String

    Dim CAFScreenCaption As String = Nothing

    Dim ScreenRow As CCC_ScreenRow = Me.FindScreenRow
    If ScreenRow IsNot Nothing Then
      CAFScreenCaption = ScreenRow.ScreenCaption
    End If
    If Len(CAFScreenCaption) = 0 Then
      CAFScreenCaption = Me.Text
    End If

    Return CAFScreenCaption
  End Function

  Private m_ScreenRow As CCC_ScreenRow = Nothing
  Private m_blnScreenRowCalculated As Boolean = False ' True once the screen row has been looked up
  ''' <summary>
  ''' The lookup happens once, even when it finds nothing. At design time the flag stays False, so a
  ''' later run-time call still looks the row up. A later change to ScreenName is not picked up
  ''' after the first lookup.
  ''' </summary>
  Public Overridable Function FindScreenRow() As CCC_ScreenRow
    If Not Me.m_blnScreenRowCalculated AndAlso Not IsDesignTime Then

      m_ScreenRow = CCC_ScreenDataTable.FindScreenRow(Me.ScreenName)
      Me.m_blnScreenRowCalculated = True
    End If
    Return m_ScreenRow
  End Function


  ''' <summary>
  ''' Nothing when there is no screen row; a row whose ScreenID is null gives Guid.Empty. With no
  ''' row the getter ends without a Return, so the nullable result is Nothing.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overridable ReadOnly Property ScreenID As Guid?
    Get
      Dim ScreenRow As CCC_ScreenRow = Me.FindScreenRow
      If ScreenRow IsNot Nothing Then
        Return ScreenRow.ScreenID.GetValueOrDefault()
      End If
    End Get
  End Property

  ''' <summary>
  ''' Checks the "Open" right on this screen for the current user, keyed by the form's Name rather
  ''' than ScreenName.
  ''' </summary>
  Public Overridable Function DoesUserHavePermissionToOpenForm() As Boolean
    Return CCCPermissionsLibrary.DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName(Nothing), Me.Name, "Open", PermissionObjectType.Screen, False)
  End Function

  ''' <summary>
  ''' Called from OnShown; the exception message names the form by its Text.
  ''' </summary>
  Public Overridable Sub ThrowExceptionIfFormShouldNotBeOpened()
    If Not Me.DoesUserHavePermissionToOpenForm Then
      Throw New CCCPermissionException("Cannot open form '" & Me.Text & "', user has no permission", Nothing)
    End If
  End Sub

#End Region

  ''' <summary>
  ''' Nothing until IsReplaced has checked the attributes once; after that it caches the answer.
  ''' </summary>
  Private m_blnIsReplaced As Boolean?
  Protected ReadOnly Property IsReplaced As Boolean
    Get
      If Me.m_blnIsReplaced Is Nothing Then
        ' GetCustomAttributes(False) reads only attributes declared on the concrete type, so a
        ' replace attribute on a base form does not count.
        For Each objAttribute As Object In Me.GetType.GetCustomAttributes(False)
          If objAttribute IsNot Nothing AndAlso CCCTypeLibrary.IsSameOrInheritedFrom(objAttribute, GetType(CCCReplaceTypeAttribute)) Then
            Me.m_blnIsReplaced = True
          End If
        Next
        If Me.m_blnIsReplaced Is Nothing Then
          Me.m_blnIsReplaced = False
        End If
      End If
      Return Me.m_blnIsReplaced.Value
    End Get
  End Property

  Private m_strOriginalCAFName As String = Nothing
  ''' <summary>
  ''' For a replaced form, this walks base types upward from the immediate base and takes the first
  ''' whose type name starts with "CCC", ignoring case. Example: MyOrders inheriting CCCOrders
  ''' inheriting CCCbaseForm gives "CCCOrders". Otherwise it uses Name. An empty result is not
  ''' cached and is worked out again on each read.
  ''' </summary>
  Protected ReadOnly Property OriginalCAFName As String
    Get
      If Len(m_strOriginalCAFName) = 0 Then
        If Me.IsReplaced Then
          ' first find the original form in the inheritence chain
          Dim objCurrentType As Type = Me.GetType.BaseType
          Dim strFormName As String
          While objCurrentType IsNot Nothing
            strFormName = objCurrentType.Name
            If Len(strFormName) > 0 AndAlso strFormName.StartsWith("CCC", StringComparison.OrdinalIgnoreCase) Then
              Me.m_strOriginalCAFName = strFormName
              Exit While
            End If
            objCurrentType = objCurrentType.BaseType
          End While
          If Len(m_strOriginalCAFName) = 0 Then
            m_strOriginalCAFName = Me.Name
          End If

        Else
          Me.m_strOriginalCAFName = Name
        End If

      End If
      Return Me.m_strOriginalCAFName
    End Get
  End Property

#End Region

#Region " Child Form Handling "

  ''' <summary>
  ''' Raised by OnChildFormClosed with the closed child's FormOpeningToken, so the caller can tell
  ''' which open request has finished.
  ''' </summary>
  Public Event ChildFormClosed As FENSALIXFormClosedEventHandler

  Private m_intOldParent As IntPtr

  ''' <summary>
  ''' The permission check comes before any state changes, so a denied child leaves this form
  ''' untouched. The opening token and design-time override pass to the child, this form's focus is
  ''' stored before its controls are disabled, and setting ChildForm attaches the FormClosed handler
  ''' that later reverses these steps.
  ''' </summary>
  Public Overridable Sub PrepareToOpenChildForm(ChildFormToOpen As Form, FormOpeningToken As String)

    CCCFormOpener.ThrowExceptionIfFormShouldNotBeOpened(ChildFormToOpen)

    Dim ChildBaseForm As CCCbaseForm = TryCast(ChildFormToOpen, CCCbaseForm)
    If ChildBaseForm IsNot Nothing Then
      ChildBaseForm.FormOpeningToken = FormOpeningToken
      ChildBaseForm.OverrideIsDesignTime = Me.OverrideIsDesignTime
    End If

    Me.StoreActiveControl()
    Me.DisableAllControls()

    If ChildBaseForm IsNot Nothing Then
      ChildBaseForm.CallingForm = Me
    End If

    Me.ChildForm = ChildFormToOpen

    BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(ChildFormToOpen)

  End Sub

  ''' <summary>
  ''' Nothing for the Point argument is Point.Empty, which OpenChildForm treats as no location
  ''' given, so the child is centred.
  ''' </summary>
  Public Sub OpenChildForm(ChildFormToOpen As Form)
    Me.OpenChildForm(ChildFormToOpen, Nothing, Nothing)
  End Sub

  ''' <summary>
  ''' Only one child at a time. When the root of the chain is the main form, the child opens modally
  ''' and none of the chaining below happens. Otherwise it is prepared and positioned, then wrapped
  ''' in a CCCContainerForm that is added as an embedded control of the root form, and shown and
  ''' activated.
  ''' </summary>
  Public Overridable Sub OpenChildForm(ChildFormToOpen As Form, FormOpeningToken As String, Location As Point)
    If Me.ChildForm IsNot Nothing Then
      Throw New CCCTechnicalException("A child form is already currently open, Multiple child forms not currently supported")
    End If
    Try
      CCCTrace.TraceMessage("About to open form '" & ChildFormToOpen.Name & "'")

      Dim frmOriginal As CCCbaseForm = Me.FindOriginalCallingForm
      If frmOriginal Is BrivaBexLibrary.MainForm Then
        CCCFormOpener.OpenFormModal(ChildFormToOpen)
      Else
        Me.PrepareToOpenChildForm(ChildFormToOpen, FormOpeningToken)
        ' Compared with Point.Empty, so an explicit (0,0) also counts as no location.
        If Location = Nothing Then
          Me.SizeAndPositionChildForm(ChildFormToOpen, frmOriginal)
        Else
          ChildFormToOpen.Location = Location
        End If
        Dim container As New CCCContainerForm()
        container.Init(ChildFormToOpen)

        ' From here the variable holds the container, so a later failure closes the container;
        ' ChildForm still refers to the inner form.
        ChildFormToOpen = container
        ' WinForms refuses to add a top-level form to another control's Controls, so TopLevel must
        ' be cleared first.
        ChildFormToOpen.TopLevel = False
        frmOriginal.Controls.Add(ChildFormToOpen)

        ChildFormToOpen.BringToFront()
        ChildFormToOpen.Show()
        CCCTrace.TraceMessage("Opened child Form '{0}'", ChildFormToOpen.Name)
        ActivateForm(ChildFormToOpen)
      End If

    Catch ex As Exception
      ' Undoes PrepareToOpenChildForm; clearing ChildForm also detaches its FormClosed handler. No
      ' message is shown when the form being opened is itself the exception message form, and
      ' errors from showing the message or closing the form are swallowed.
      Me.ReenableAllControls()
      Me.ChildForm = Nothing
      If CCCEnvironmentLibrary.ShouldOptimiseForDebugging() Then
        Throw
      Else
        Try
          If (ChildFormToOpen IsNot Nothing AndAlso ChildFormToOpen.GetType IsNot GetType(CCCExceptionMessage)) Then
            CCCMessagePresentation.ShowExceptionMessage(ex, Me, Nothing)
          End If
        Catch
        End Try
        Try
          ChildFormToOpen.Close()
        Catch
        End Try
      End If
    End Try

  End Sub

  ''' <summary>
  ''' Set by the opener and returned to the caller in CCCFormClosedEventArgs when this form closes.
  ''' </summary>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Property FormOpeningToken As String

  ''' <summary>
  ''' Only sizable borders are resized to fit the caller. The client size is taken after that resize
  ''' and restored if centring changed it.
  ''' </summary>
  Protected Friend Overridable Sub SizeAndPositionChildForm(ChildFormToOpen As Form, frmMDICallingForm As CCCbaseForm)

    If ChildFormToOpen.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable Or ChildFormToOpen.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow Then
      CCCFormLibrary.AutoResizeForm(frmMDICallingForm, ChildFormToOpen)
    End If
    Dim Size As Size = ChildFormToOpen.ClientSize
    CCCFormLibrary.CenterFormToOwner(ChildFormToOpen, frmMDICallingForm)
    If Size <> ChildFormToOpen.ClientSize Then
      ChildFormToOpen.ClientSize = Size
    End If
  End Sub

  ''' <summary>
  ''' Dispatches on the runtime type because CCCbaseForm.Activate is Shadows: a call through a Form
  ''' reference would bind to Form.Activate and skip the extra focus and OnActivated steps.
  ''' </summary>
  Friend Shared Sub ActivateForm(Form As Form)

    Dim objContainerForm As CCCContainerForm = TryCast(Form, CCCContainerForm)
    If objContainerForm IsNot Nothing Then
      objContainerForm.Activate()
    Else
      Dim baseForm As CCCbaseForm = TryCast(Form, CCCbaseForm)
      If baseForm IsNot Nothing Then
        baseForm.Activate()
      Else
        Form.Activate()
      End If
    End If

  End Sub

  ''' <summary>
  ''' Runs only when called through a CCCbaseForm reference. OnActivated is raised directly after
  ''' focusing, whether or not the base Activate raised it.
  ''' </summary>
  Public Shadows Sub Activate()
    MyBase.Activate()
    Me.Focus()
    Me.OnActivated(New EventArgs)
  End Sub

  Protected Overrides Sub OnActivated(e As EventArgs)
    CCCTrace.TraceMessage("Activating form '{0}'", Me.Name)
    MyBase.OnActivated(e)

    ' With a live child, activation is forwarded to it and this form does not take the current
    ' context; otherwise a visible form becomes the current context.
    If Not Me.ActivateAnyChildForms AndAlso Me.Visible Then
      ' 05.07.13 WF-898 Active context was not stored correctly because this happened before the form close event which reopnened the context update ...
      CCCApplicationContext.SetCurrentContext(Me)
    End If
    Me.RecallActiveControl()

  End Sub

  Protected Overrides Sub OnEnter(e As EventArgs)
    MyBase.OnEnter(e)
  End Sub
  ''' <summary>
  ''' Subclasses of the main form do not store focus here; other forms remember their focused
  ''' control so RecallActiveControl can restore it.
  ''' </summary>
  Protected Overrides Sub OnDeactivate(e As EventArgs)
    If Not Me.GetType.IsSubclassOf(GetType(CCCbaseMainForm)) Then
      Me.StoreActiveControl()
    End If
    MyBase.OnDeactivate(e)
  End Sub

  ''' <summary>
  ''' Last focused control; RecallActiveControl skips it once it has been disposed.
  ''' </summary>
  Private m_ActiveControl As Control

  ''' <summary>
  ''' This descends through nested container controls to the innermost focused control. If
  ''' ActiveControl itself is not a container, ActiveControl itself is recorded.
  ''' </summary>
  Public Sub StoreActiveControl()
    ' Example: if ActiveControl is a UserControl whose own ActiveControl is a TextBox, the TextBox
    ' is stored. The loop stops at a control that is not a container, or at a container with no
    ' active control, keeping the last one found.
    Dim ctrlActive As Control = Me.ActiveControl
    Dim ctrlTemp As Control = Me.ActiveControl
    While ctrlTemp IsNot Nothing
      Dim container As IContainerControl = TryCast(ctrlTemp, IContainerControl)
      If container Is Nothing Then
        Exit While
      End If
      ctrlTemp = container.ActiveControl
      If ctrlTemp IsNot Nothing Then
        ctrlActive = ctrlTemp
      End If
    End While

    Me.m_ActiveControl = ctrlActive
  End Sub

  Public Sub RecallActiveControl()
    If Me.m_ActiveControl IsNot Nothing AndAlso Not Me.m_ActiveControl.IsDisposed Then
      Me.m_ActiveControl.Focus()
    End If
  End Sub

  ''' <summary>
  ''' True whenever a live child exists; its container is activated when it has one. OnActivated
  ''' uses the result to stay out of the current context.
  ''' </summary>
  Public Function ActivateAnyChildForms() As Boolean
    If Me.ChildForm IsNot Nothing AndAlso Not Me.ChildForm.IsDisposed Then
      ActivateForm(If(CCCContainerForm.GetContainerForm(Me.ChildForm), Me.ChildForm))
      Return True
    Else
      Return False
    End If
  End Function


  Protected Overrides Sub OnVisibleChanged(e As EventArgs)
    MyBase.OnVisibleChanged(e)
    Me.UpdateContextWhenVisibleChanged()
  End Sub
  ''' <summary>
  ''' Only hiding matters. A hidden form marked IgnoreMeImNotHere walks up past other ignored
  ''' callers to the last caller in the chain and makes that current, even if that caller is ignored
  ''' too, or Nothing when there is no caller. Any other hidden form hands the context to its caller
  ''' only while it is itself current.
  ''' </summary>
  Protected Overridable Sub UpdateContextWhenVisibleChanged()
    If Not Me.DesignMode Then
      If Not Me.Visible Then
        If Me.GetContextType() = ContextType.IgnoreMeImNotHere Then
          Dim action As ICCCApplicationContext = Me.GetCallingContext()
          While (action IsNot Nothing) AndAlso (CCCApplicationContext.GetContextType(action) = ContextType.IgnoreMeImNotHere)
            If (action.GetCallingContext() Is Nothing) Then
              Exit While
            End If
            action = action.GetCallingContext()
          End While
          CCCApplicationContext.SetCurrentContext(action)
        ElseIf CCCApplicationContext.GetCurrentContext Is Me Then
          CCCApplicationContext.SetCurrentContext(Me.GetCallingContext)
        End If
      End If
    End If
  End Sub


  ''' <summary>
  ''' Closing a parent closes its child first. A successful child close clears ChildForm through the
  ''' FormClosed handler; if the child is still visible, for example because it cancelled its own
  ''' close, this close is cancelled too. Errors from closing the child are ignored.
  ''' </summary>
  Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
    If Me.ChildForm IsNot Nothing Then
      Try
        Me.ChildForm.Close()
      Catch ex As Exception
      End Try
      If Me.ChildForm IsNot Nothing AndAlso Me.ChildForm.Visible Then
        e.Cancel = True
      End If
    End If
    MyBase.OnClosing(e)
  End Sub

  Private m_frmChildForm As Form
  ''' <summary>
  ''' The setter moves the FormClosed subscription from the old child to the new one, so only the
  ''' current child calls ChildFormHasClosed; setting Nothing just detaches it.
  ''' </summary>
  <Browsable(False)>
  Public Property ChildForm As Form
    Get
      Return Me.m_frmChildForm
    End Get
    Set(value As Form)
      If Me.m_frmChildForm IsNot Nothing Then
        RemoveHandler Me.m_frmChildForm.FormClosed, AddressOf Me.ChildFormHasClosed
      End If
      Me.m_frmChildForm = value
      If Me.m_frmChildForm IsNot Nothing Then
        AddHandler Me.m_frmChildForm.FormClosed, AddressOf Me.ChildFormHasClosed
      End If
    End Set
  End Property

  ''' <summary>
  ''' Follows ChildForm links while they are CCCbaseForm instances and stops at the first plain form
  ''' or at a form with no child.
  ''' </summary>
  Public Function FindTopLevelChildForm() As CCCbaseForm
    Dim cpfTopLevelForm As CCCbaseForm = Me
    While TypeOf cpfTopLevelForm.ChildForm Is CCCbaseForm
      cpfTopLevelForm = TryCast(cpfTopLevelForm.ChildForm, CCCbaseForm)
    End While
    Return cpfTopLevelForm
  End Function

  ''' <summary>
  ''' Like FindTopLevelChildForm, but stops at the last form before a child that reports
  ''' IgnoreMeImNotHere.
  ''' </summary>
  Public Function FindTopLevelChildFormWithContext() As CCCbaseForm
    Dim cpfTopLevelForm As CCCbaseForm = Me
    While TypeOf cpfTopLevelForm.ChildForm Is CCCbaseForm
      If TryCast(cpfTopLevelForm.ChildForm, ICCCApplicationContext).GetContextType = ContextType.IgnoreMeImNotHere Then
        Return cpfTopLevelForm
      End If
      cpfTopLevelForm = TryCast(cpfTopLevelForm.ChildForm, CCCbaseForm)
    End While
    Return cpfTopLevelForm
  End Function

  Private m_frmCallingForm As CCCbaseForm
  ''' <summary>
  ''' The assignment is skipped only when the new value is the main form and the current caller is a
  ''' CCCEmptyParentForm, so an empty parent is never replaced by the main form. With no caller yet,
  ''' TypeOf Nothing IsNot gives True and the value is stored.
  ''' </summary>
  <Browsable(False)>
  Public Property CallingForm As CCCbaseForm
    Get
      Return Me.m_frmCallingForm
    End Get
    Set(value As CCCbaseForm)
      If value IsNot BrivaBexLibrary.MainForm OrElse TypeOf Me.m_frmCallingForm IsNot CCCEmptyParentForm Then
        Me.m_frmCallingForm = value
      End If
    End Set
  End Property

  ''' <summary>
  ''' Walks CallingForm links to the root; a form with no caller returns itself.
  ''' </summary>
  Public Overridable Function FindOriginalCallingForm() As CCCbaseForm
    Dim cpfTopLevelForm As CCCbaseForm = Me
    While cpfTopLevelForm.CallingForm IsNot Nothing
      cpfTopLevelForm = cpfTopLevelForm.CallingForm
    End While
    Return cpfTopLevelForm
  End Function

  ''' <summary>
  ''' Event-signature adapter; a sender that is not a Form arrives as Nothing.
  ''' </summary>
  Private Sub ChildFormHasClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
    Me.ChildFormHasClosed(TryCast(sender, Form), e)
  End Sub

  ''' <summary>
  ''' Clearing ChildForm detaches the handler before controls are re-enabled and focus restored. The
  ''' event then carries the child's token, which is Nothing for a plain Form, and finally this form
  ''' becomes the current context again.
  ''' </summary>
  Public Overridable Sub ChildFormHasClosed(frm As Form, e As System.Windows.Forms.FormClosedEventArgs)
    Me.ChildForm = Nothing
    Me.ReenableAllControls()
    Me.RecallActiveControl()
    Dim ChildFormOpeningToken As String = Nothing
    Dim frmBaseForm As CCCbaseForm = TryCast(frm, CCCbaseForm)
    If frmBaseForm IsNot Nothing Then
      ChildFormOpeningToken = frmBaseForm.FormOpeningToken
    End If
    Me.OnChildFormClosed(frm, New CCCFormClosedEventArgs(e.CloseReason, ChildFormOpeningToken))

    CCCApplicationContext.SetCurrentContext(Me)

  End Sub

  Protected Overridable Sub OnChildFormClosed(sender As Object, e As CCCFormClosedEventArgs)
    RaiseEvent ChildFormClosed(sender, e)
  End Sub

  ''' <summary>
  ''' Lists the chain from the immediate child downward and stops after the first child that is not
  ''' a CCCbaseForm; with no child the array is empty.
  ''' </summary>
  Public Function GetAllChildForms() As Form()
    Dim lstForms As New List(Of Form)
    Dim frm As Form = Me.ChildForm
    While frm IsNot Nothing
      lstForms.Add(frm)
      Dim bfc As CCCbaseForm = TryCast(frm, CCCbaseForm)
      If bfc Is Nothing Then
        Exit While
      End If
      frm = bfc.ChildForm
    End While

    Return lstForms.ToArray
  End Function

#End Region

#Region " Control Enabling/Disabling "

  ''' <summary>
  ''' Records a control's Enabled state before DisableAllControls changes it; a Nothing control
  ''' fails the check in the constructor.
  ''' </summary>
  Public Class CCCControlState
    Public Control As Control
    Public WasEnabled As Boolean
    Public Sub New(Control As Control)
      CCCCheck.CheckNotNothing(Control, "Control")
      Me.Control = Control
      Me.WasEnabled = Control.Enabled
    End Sub
  End Class

  ''' <summary>
  ''' Snapshot of the form's direct child controls; it is cleared at the start of each disable and
  ''' after each re-enable.
  ''' </summary>
  Private m_lstControlStates As New List(Of CCCControlState)
  ''' <summary>
  ''' Only direct children are recorded and disabled; nested controls follow their parent's Enabled
  ''' state. Embedded CCCContainerForm windows stay enabled, and the command owners' commands are
  ''' suspended as well.
  ''' </summary>
  Public Overridable Sub DisableAllControls()

    Dim Timer As Stopwatch = Stopwatch.StartNew

    m_lstControlStates.Clear()
    For Each ctrl As Control In Me.Controls
      m_lstControlStates.Add(New CCCControlState(ctrl))
    Next

    For Each objState As CCCControlState In m_lstControlStates
      ' A window already open in front here (an error the child being opened showed while it was initialised) stays usable.
      If objState.Control.Enabled = True AndAlso Not TypeOf objState.Control Is CCCContainerForm Then
        objState.Control.Enabled = False
      End If
    Next

    CCCTrace.TraceMessage("DisableAllControls on form '{0}' ({1} controls)", Timer, Name, m_lstControlStates.Count)

    For Each objCommandOwner As ICCCCommandOwner In Me.GetCommandOwnerList
      If objCommandOwner IsNot Nothing Then
        objCommandOwner.GetCommands(False).TemporarilyDisableAllCommands = True
      End If
    Next

  End Sub

  ''' <summary>
  ''' Restores only controls whose state now differs from the snapshot, so a control that was
  ''' disabled before the child opened stays disabled. Suspended commands are then released.
  ''' </summary>
  Public Overridable Sub ReenableAllControls()
    For Each objState As CCCControlState In m_lstControlStates
      If objState.Control.Enabled <> objState.WasEnabled Then
        objState.Control.Enabled = Not objState.WasEnabled
        objState.Control.Enabled = objState.WasEnabled
      End If
    Next
    m_lstControlStates.Clear()

    For Each objCommandOwner As ICCCCommandOwner In Me.GetCommandOwnerList
      If objCommandOwner IsNot Nothing Then
        objCommandOwner.GetCommands(False).TemporarilyDisableAllCommands = False
      End If
    Next

  End Sub

#End Region

#Region " Data Table Handling "

  ''' <summary>
  ''' Guid.Empty (Nothing for a Guid) when no grid or data table is found.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overridable ReadOnly Property DataSourceID As Guid Implements ICCCApplicationContext.DataSourceID
    Get
      Dim objDataTable As CCCDataTable = Me.GetDataTable
      If objDataTable IsNot Nothing Then
        Return objDataTable.DataSourceID
      Else
        Return Nothing
      End If

    End Get
  End Property

  ''' <summary>
  ''' Comes from FindGrid, so it changes with the selected tab.
  ''' </summary>
  <Browsable(False)>
  Public Overridable Function GetDataTable() As CCCDataTable Implements ICCCApplicationContext.GetDataTable

    Dim objGrid As ICCCDataGrid = Me.FindGrid
    If objGrid Is Nothing Then
      Return Nothing
    Else
      Return objGrid.DataTable
    End If

  End Function

#End Region

#Region " Context Handling "

  ''' <summary>
  ''' Starts as HasContext; GetContextType may still override it.
  ''' </summary>
  Private m_HasContext As ContextType = ContextType.HasContext
  Public Property ContextType As ContextType
    Get
      Return Me.m_HasContext
    End Get
    Set(value As ContextType)
      Me.m_HasContext = value
    End Set
  End Property
  Public Function HasEmptyParentForm() As Boolean
    Dim bfBase As CCCbaseForm = Me.FindOriginalCallingForm
    If TypeOf (bfBase) Is CCCEmptyParentForm Then
      Return True
    Else
      Return False
    End If
  End Function
  ''' <summary>
  ''' An empty parent root always gives IgnoreMeImNotHere. Otherwise any value other than NoContext
  ''' is returned as set, and a NoContext setting stays NoContext.
  ''' </summary>
  Protected Overridable Function GetContextType() As ContextType
    If Me.HasEmptyParentForm Then
      Return ContextType.IgnoreMeImNotHere
    ElseIf Me.ContextType <> ContextType.NoContext Then
      Return Me.ContextType
    ElseIf Me.IsGrid = False Then
      Return ContextType.NoContext
    Else
      Return Me.ContextType
    End If
  End Function
  Private Function ICCCApplicationContext_GetContextType() As ContextType Implements ICCCApplicationContext.GetContextType
    Return Me.GetContextType()
  End Function

  ''' <summary>
  ''' Floating means neither this form nor the root of its chain is an MDI child.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overridable ReadOnly Property IsFloatingWindow As Boolean Implements ICCCApplicationContext.IsFloatingWindow
    Get
      Dim frmBase As CCCbaseForm = Me.FindOriginalCallingForm
      Return (Not Me.IsMdiChild AndAlso Not frmBase.IsMdiChild)
    End Get
  End Property
  ''' <summary>
  ''' Built as form name, grid control name and data source name joined by underscores, then a space
  ''' and the view's filter description. Example: form "frmOrders" with grid "grdOrders" on source
  ''' "Orders" gives "frmOrders_grdOrders_Orders" followed by the filter. Without a grid it is just
  ''' Name.
  ''' </summary>
  Protected Overridable Function GetUniqueStringForContext() As String
    Dim objGrid As ICCCDataGrid = Me.FindGrid
    If objGrid IsNot Nothing Then
      Dim strVal As String = ""
      Dim ctrl As Control = TryCast(objGrid, Control)
      If ctrl IsNot Nothing Then
        strVal = ctrl.Name
      End If
      Dim strDescription As String = Name & "_" & strVal

      If objGrid.DataTable IsNot Nothing Then
        strDescription = strDescription & "_" & objGrid.DataTable.DataSourceName
      End If
      If objGrid.DataView IsNot Nothing Then
        strDescription = strDescription & " " & objGrid.DataView.GetFilterDescription(True)
      End If

      Return strDescription
    Else
      Return Me.Name
    End If
  End Function
  Private Function ICCCApplicationContext_GetUniqueStringForContext() As String Implements ICCCApplicationContext.GetUniqueStringForContext
    Return Me.GetUniqueStringForContext()
  End Function

#Region " Find Control "

  ''' <summary>
  ''' Cached result of the grid search; SelectedTabChanged clears it.
  ''' </summary>
  Protected m_CurrentGrid As ICCCDataGrid

  ''' <summary>
  ''' Set even when no grid was found, so a failed search is not repeated until a tab changes.
  ''' </summary>
  Protected m_blnSearchedForGrid As Boolean
  ''' <summary>
  ''' At design time the search is marked done without searching, so the result stays Nothing.
  ''' </summary>
  Public Overridable Function FindGrid() As ICCCDataGrid
    If Me.m_blnSearchedForGrid = False AndAlso m_CurrentGrid Is Nothing Then
      If IsDesignTime = False Then
        Me.m_CurrentGrid = FindGrid(Me)
      End If
      Me.m_blnSearchedForGrid = True
    End If
    Return Me.m_CurrentGrid
  End Function

  ''' <summary>
  ''' With exactly one UITab, the search moves into its selected page; with none or several, it
  ''' needs exactly one CCCWinDataGrid, then exactly one CCCSchedule. Zero or several matches give
  ''' Nothing, as does a single tab with no page selected.
  ''' </summary>
  Protected Shared Function FindGrid(ParentControl As Control) As ICCCDataGrid
    If ParentControl Is Nothing Then
      Return Nothing
    End If

    Dim tab As UITab() = CCCFormLibrary.GetChildControls(Of UITab)(ParentControl)
    If tab.Length = 1 Then
      If tab(0).SelectedTab IsNot Nothing Then
        Return FindGrid(tab(0).SelectedTab)
      End If
    Else
      Dim grid As ICCCDataGrid() = CCCFormLibrary.GetAllChildControls(Of CCCWinDataGrid)(ParentControl, True)
      If grid.Length = 1 Then
        Return grid(0)
      End If
      grid = CCCFormLibrary.GetAllChildControls(Of CCCSchedule)(ParentControl, True)
      If grid.Length = 1 Then
        Return grid(0)
      End If
    End If
    Return Nothing

  End Function

  ''' <summary>
  ''' Every UITab found gets the handler, so any tab change drops the cached grid.
  ''' </summary>
  Protected Overridable Sub SetupTabChangedHandlers()
    For Each objTabs As UITab In CCCFormLibrary.GetAllChildControls(Of UITab)(Me, True)
      AddHandler objTabs.SelectedTabChanged, AddressOf Me.SelectedTabChanged
    Next
  End Sub

  ''' <summary>
  ''' Becoming the current context again makes context users re-read items and filters from the grid
  ''' on the newly shown page.
  ''' </summary>
  Protected Sub SelectedTabChanged(sender As Object, e As TabEventArgs)

    ' Make sure the Grid is found again since the tab was changed!
    m_CurrentGrid = Nothing
    m_blnSearchedForGrid = False
    CCCApplicationContext.SetCurrentContext(Me)
  End Sub

#End Region

#Region " Items, Rows, ... "

  ''' <summary>
  ''' View settings are synchronised before the view is returned. Only a CCCWinDataGrid has a filter
  ''' here; a schedule or no grid gives Nothing.
  ''' </summary>
  Public Overridable Function GetFilter() As CCCDataViewDataSet Implements ICCCApplicationContext.GetFilter
    Dim objGrid As CCCWinDataGrid = TryCast(Me.FindGrid, CCCWinDataGrid)
    If objGrid IsNot Nothing Then
      objGrid.SynchroniseViewSettings()
      Return objGrid.DataView
    End If
    Return Nothing
  End Function

  ''' <summary>
  ''' Nothing when no grid is found; otherwise the grid's selected rows.
  ''' </summary>
  Public Overridable Function GetItems() As CCCDataRow() Implements ICCCApplicationContext.GetItems
    Dim objGrid As ICCCDataGrid = Me.FindGrid
    If objGrid IsNot Nothing Then
      Return objGrid.SelectedRows
    End If
    Return Nothing
  End Function

  Public Overridable Function GetSelectedItem() As CCCDataRow Implements ICCCApplicationContext.GetSelectedItem
    Dim objGrid As ICCCDataGrid = Me.FindGrid
    If objGrid IsNot Nothing Then
      Return objGrid.SelectedRow
    End If
    Return Nothing
  End Function

  ''' <summary>
  ''' Falls back to the form's Text when there is no grid.
  ''' </summary>
  Protected Overridable ReadOnly Property ContextDescription As String Implements ICCCApplicationContext.ContextDescription
    Get
      Dim objGrid As ICCCDataGrid = Me.FindGrid
      If objGrid IsNot Nothing Then
        Return objGrid.GetDataCaption
      Else
        Return Me.Text
      End If
    End Get
  End Property

  ''' <summary>
  ''' Tells the two kinds of grid apart by the runtime type of the object FindGrid returns.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overridable ReadOnly Property IsGrid As Boolean Implements ICCCApplicationContext.IsGrid
    Get
      Return TypeOf (Me.FindGrid) Is CCCWinDataGrid
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overridable ReadOnly Property IsSchedule As Boolean Implements ICCCApplicationContext.IsSchedule
    Get
      Return TypeOf (Me.FindGrid) Is CCCSchedule
    End Get
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overridable ReadOnly Property IsDetailsForm As Boolean Implements ICCCApplicationContext.IsDetailsForm
    Get
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Only a data grid supports filtering; any other form throws NotImplementedException.
  ''' </summary>
  Public Overridable Sub ApplyFilter() Implements ICCCApplicationContext.ApplyFilter
    Dim objGrid As CCCWinDataGrid = TryCast(Me.FindGrid, CCCWinDataGrid)
    If Not Me.IsGrid OrElse objGrid Is Nothing Then
      Throw New NotImplementedException("Applying a Filter is not supported on the current form")
    Else
      objGrid.DataViewHasChanged()
    End If
  End Sub

  ''' <summary>
  ''' Base value; overridden by forms that track edits.
  ''' </summary>
  Public Overridable ReadOnly Property CountOfChangedRows As Integer
    Get
      Return 0
    End Get
  End Property

  ''' <summary>
  ''' Base forms report their key as existing; overridable.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overridable ReadOnly Property KeyExistsInDatabase As Boolean Implements ICCCApplicationContext.KeyExistsInDatabase
    Get
      Return True
    End Get
  End Property

#End Region

#Region " Command Owner Handling "

  ''' <summary>
  ''' The grid, or Nothing, acts as the command owner.
  ''' </summary>
  Public Overridable Function GetCommandOwner() As ICCCCommandOwner Implements ICCCApplicationContext.GetCommandOwner
    Return Me.FindGrid
  End Function

  ''' <summary>
  ''' Holds at most one owner here; an override that adds owners also has their commands suspended
  ''' by DisableAllControls and released by ReenableAllControls.
  ''' </summary>
  Public Overridable Function GetCommandOwnerList() As List(Of ICCCCommandOwner)
    Dim lst As New List(Of ICCCCommandOwner)
    Dim objOwner As ICCCCommandOwner = Me.GetCommandOwner
    If objOwner IsNot Nothing Then
      lst.Add(objOwner)
    End If
    Return lst
  End Function

#End Region

#Region " Base Context Handling "

  ''' <summary>
  ''' Nothing at the root of the chain.
  ''' </summary>
  Public Function GetCallingContext() As ICCCApplicationContext Implements ICCCApplicationContext.GetCallingContext
    Return TryCast(Me.CallingForm, ICCCApplicationContext)
  End Function

#End Region

#End Region

  Private ReadOnly Property IsVisible As Boolean Implements ICCCApplicationContext.IsVisible
    Get
      Return Me.Visible
    End Get
  End Property

#Region " Related Items "

  ''' <summary>
  ''' Base forms offer nothing to print.
  ''' </summary>
  Public Overridable Function GetPrintableItems() As TorbeRel.VallaDor.ICCCPrintableItem() Implements ICCCApplicationContext.GetPrintableItems
    Return Nothing
  End Function

  ''' <summary>
  ''' Cached result of GetRelatedItems; it is valid while IsGetRelatedItemsDone is True.
  ''' </summary>
  Private RelatedItems As CCCDataRow()

  ''' <summary>
  ''' Call this when related items may have changed, so the next request calls GetRelatedItems
  ''' again.
  ''' </summary>
  Protected Sub ResetGetRelatedItems()
    Me.RelatedItems = Nothing
    Me.IsGetRelatedItemsDone = False
  End Sub

  Private IsGetRelatedItemsDone As Boolean

  ''' <summary>
  ''' GetRelatedItems runs once until reset, even when it returns Nothing; the interface member goes
  ''' through this cache.
  ''' </summary>
  Protected Function CallGetRelatedItems() As CCCDataRow()
    If Me.IsGetRelatedItemsDone = False Then
      Me.RelatedItems = Me.GetRelatedItems
      Me.IsGetRelatedItemsDone = True
    End If
    Return Me.RelatedItems
  End Function
  Private Function ICCCApplicationContext_GetRelatedItems() As CCCDataRow() Implements ICCCApplicationContext.GetRelatedItems

    Return Me.CallGetRelatedItems()

  End Function

  ''' <summary>
  ''' Override to supply related rows; the base has none.
  ''' </summary>
  Public Overridable Function GetRelatedItems() As CCCDataRow()
    Return Nothing
  End Function

#End Region

  ''' <summary>
  ''' True only when the grid's data source definition supports notes; a null SupportsNotes counts
  ''' as False, and design time gives False.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overridable ReadOnly Property ShouldDisplayNotes As Boolean Implements ICCCApplicationContext.ShouldDisplayNotes
    Get
      If Me.IsDesignTime Then
        Return False
      End If
      Dim DataSource As CCC_DataSourceRow = Nothing
      Dim objDataTable As CCCDataTable = Me.GetDataTable()
      If objDataTable IsNot Nothing Then
        DataSource = objDataTable.DataSourceDefinitionRow
      End If
      Return DataSource IsNot Nothing AndAlso DataSource.SupportsNotes.GetValueOrDefault()
    End Get
  End Property

  ''' <summary>
  ''' OverrideIsDesignTime forces run-time behaviour; PrepareToOpenChildForm copies it to children.
  ''' This is separate from the DesignMode checks used elsewhere.
  ''' </summary>
  Public ReadOnly Property IsDesignTime() As Boolean
    Get
      If Me.OverrideIsDesignTime Then
        Return False
      Else
        Return CCCEnvironmentLibrary.IsDesignTime()
      End If
    End Get
  End Property

  Private _OverrideIsDesignTime As Boolean

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DefaultValue(False)>
  Public Property OverrideIsDesignTime As Boolean
    Get
      Return Me._OverrideIsDesignTime
    End Get
    Set(value As Boolean)
      Me._OverrideIsDesignTime = value
    End Set
  End Property

  ''' <summary>
  ''' The context is named "Screen:" plus ScreenName and also carries the screen itself.
  ''' </summary>
  Public Overridable Function CreateExecutionContext() As CCCExecutionContext
    Dim objContext As New CCCExecutionContext({Me.ContextName})
    objContext.AddScreenToContext(Me.ScreenName)
    Return objContext

  End Function

  Public Overridable Function GetHelpAdditionalContexts() As IEnumerable(Of String)
    Return Nothing

  End Function

  Public Overridable Function GetHelpAdditionalContextDataSourceIDs() As IEnumerable(Of Guid)
    Return Nothing
  End Function

  ''' <summary>
  ''' F1 without Shift opens help only when help is enabled and the main form is a CCCbaseMainForm;
  ''' only then is the key marked handled.
  ''' </summary>
  Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
    MyBase.OnKeyDown(e)

    If Not e.Shift AndAlso e.KeyCode = Keys.F1 AndAlso CCCFeatures.IsHelpEnabled Then
      Dim s As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
      If s IsNot Nothing Then
        e.Handled = True
        s.OpenHelpForm()
      End If
    End If

  End Sub

  ''' <summary>
  ''' Created in StartFeatureUsage during load and completed in CompleteFeatureUsage after close.
  ''' </summary>
  Private m_FeatureUsage As CCCFeatureUsageLibrary

  ''' <summary>
  ''' Resets the time reported by children, so each load starts counting from zero.
  ''' </summary>
  Protected Overridable Sub StartFeatureUsage()
    If CCCFeatures.EnableFeatureUsageLogging AndAlso Not Me.DesignMode AndAlso Me.AllowFeatureUsageLogging Then
      Me.TimeSpentOnChildForm = 0
      Me.m_FeatureUsage = CCCObjectFactory.CreateObject(Of CCCFeatureUsageLibrary)(Me)
      Me.m_FeatureUsage.StartTime = CCCDateTimeLibrary.Now
    End If
  End Sub

  ''' <summary>
  ''' This form's duration is added to the caller's child-time total before logging, and the log
  ''' carries the time this form's own children reported. The second log call depends on its own
  ''' feature flag and the usage object, not on AllowFeatureUsageLogging.
  ''' </summary>
  Protected Overridable Sub CompleteFeatureUsage()
    If CCCFeatures.EnableFeatureUsageLogging AndAlso Not Me.DesignMode AndAlso Me.m_FeatureUsage IsNot Nothing AndAlso Me.AllowFeatureUsageLogging Then
      Me.m_FeatureUsage.EndTime = CCCDateTimeLibrary.Now
      If Me.CallingForm IsNot Nothing Then
        Me.CallingForm.TimeSpentOnChildForm += m_FeatureUsage.GetUsageDuration
      End If
      m_FeatureUsage.LogFeatureUsage(Me.GetScreenCaption(), FeatureUsageType.Screen, TimeSpentOnChildForm)
    End If

    If CCCFeatures.UseCountlyLogging AndAlso Not Me.DesignMode AndAlso Me.m_FeatureUsage IsNot Nothing Then
      Me.m_FeatureUsage.LogFeatureUsage_ToCountly(Me.ScreenName)
    End If
  End Sub

  Private m_blnAllowFeatureUsageLogging As Boolean = True
  <DefaultValue(True), Description("Allows you to turn on/off Feature Usage Logging.")>
  Public Property AllowFeatureUsageLogging As Boolean
    Get
      Return Me.m_blnAllowFeatureUsageLogging
    End Get
    Set(ByVal Value As Boolean)
      Me.m_blnAllowFeatureUsageLogging = Value
    End Set
  End Property

  ''' <summary>
  ''' Sum of GetUsageDuration values reported by child forms as they close.
  ''' </summary>
  Private m_TimeSpentOnChildForms As Decimal
  <Browsable(False)>
  Public Property TimeSpentOnChildForm As Decimal
    Get
      Return Me.m_TimeSpentOnChildForms
    End Get
    Set(ByVal value As Decimal)
      Me.m_TimeSpentOnChildForms = value
    End Set
  End Property

  ''' <summary>
  ''' Disposed by DisposeItemsToDispose.
  ''' </summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Property ItemsToDispose As New List(Of IDisposable)

  ''' <summary>
  ''' Each item's Dispose error is swallowed so the rest are still disposed; the list is cleared
  ''' afterwards.
  ''' </summary>
  Public Sub DisposeItemsToDispose()
    For Each objItem As IDisposable In Me.ItemsToDispose
      Try
        objItem.Dispose()
      Catch ex As Exception

      End Try
    Next
    Me.ItemsToDispose.Clear()
  End Sub

  ''' <summary>
  ''' Starts as Auto and is exposed through ICCCAutoTabOrder.
  ''' </summary>
  Private m_AutoTabOrder As AutoBoolean = AutoBoolean.Auto

  <Browsable(True)>
  <DefaultValue(GetType(AutoBoolean), "Auto")>
  <Description("Specify whether or not to have the tab order auto-generated for this container.")>
  Public Property AutoTabOrder As AutoBoolean Implements ICCCAutoTabOrder.AutoTabOrder
    Get
      Return Me.m_AutoTabOrder
    End Get
    Set(value As AutoBoolean)
      Me.m_AutoTabOrder = value
    End Set
  End Property

  Private m_BackgroundWorker As BackgroundWorker = Nothing
  Private m_BackgroundProcessIntervalInSeconds As Integer

  ''' <summary>
  ''' Skips starting in the development environment.
  ''' </summary>
  Protected Sub StartBackgroundProcess(IntervalInSeconds As Integer)
    Me.StartBackgroundProcess(IntervalInSeconds, True)
  End Sub

  ''' <summary>
  ''' The interval must be from 1 to Integer.MaxValue seconds. Nothing happens while the worker is
  ''' busy, or in development when OnlyStartIfNotRunningInDevel is set. The worker is reused, and
  ''' handlers are removed before being added so repeated starts never subscribe twice.
  ''' </summary>
  Protected Sub StartBackgroundProcess(IntervalInSeconds As Integer, OnlyStartIfNotRunningInDevel As Boolean)
    CCCCheck.CheckWithinRange(1L, Integer.MaxValue, CLng(IntervalInSeconds), "IntervalInSeconds")
    If Me.m_BackgroundWorker IsNot Nothing AndAlso Me.m_BackgroundWorker.IsBusy Then

    ElseIf OnlyStartIfNotRunningInDevel AndAlso CCCEnvironmentLibrary.IsDevelopmentEnvironment Then

    Else
      If Me.m_BackgroundWorker Is Nothing Then
        m_BackgroundWorker = New BackgroundWorker()
      End If

      m_BackgroundWorker.WorkerReportsProgress = True
      m_BackgroundWorker.WorkerSupportsCancellation = True
      RemoveHandler m_BackgroundWorker.DoWork, AddressOf Me.m_BackgroundWorker_DoWork
      RemoveHandler m_BackgroundWorker.ProgressChanged, AddressOf Me.m_BackgroundWorker_ProgressChanged

      AddHandler m_BackgroundWorker.DoWork, AddressOf Me.m_BackgroundWorker_DoWork
      AddHandler m_BackgroundWorker.ProgressChanged, AddressOf Me.m_BackgroundWorker_ProgressChanged

      m_BackgroundProcessIntervalInSeconds = IntervalInSeconds

      m_BackgroundWorker.RunWorkerAsync()
    End If

  End Sub

  ''' <summary>
  ''' Runs off the UI thread and polls every 500 ms. It reports progress once the interval has
  ''' passed, and ProgressChanged then calls OnBackgroundProcessDoWork. Example: a 5 second interval
  ''' fires roughly every 5 to 5.5 seconds. A cancel request ends the loop at the next poll.
  ''' </summary>
  Private Sub m_BackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs)
    Dim objStopwatch As New Stopwatch
    objStopwatch.Restart()
    While Not e.Cancel
      If Me.m_BackgroundWorker.CancellationPending Then
        e.Cancel = True
      ElseIf objStopwatch.ElapsedMilliseconds >= Me.m_BackgroundProcessIntervalInSeconds * 1000 Then
        Me.m_BackgroundWorker.ReportProgress(0)
        objStopwatch.Restart()
      End If
      System.Threading.Thread.Sleep(500)
    End While
  End Sub

  Private Sub m_BackgroundWorker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs)
    Me.OnBackgroundProcessDoWork()
  End Sub

  ''' <summary>
  ''' Detaching ProgressChanged before CancelAsync stops further ticks from reaching the form while
  ''' the loop winds down.
  ''' </summary>
  Protected Sub StopBackgroundProcessIfRunning()
    If Me.m_BackgroundWorker IsNot Nothing AndAlso Me.m_BackgroundWorker.IsBusy Then
      RemoveHandler m_BackgroundWorker.DoWork, AddressOf Me.m_BackgroundWorker_DoWork
      RemoveHandler m_BackgroundWorker.ProgressChanged, AddressOf Me.m_BackgroundWorker_ProgressChanged
      m_BackgroundWorker.CancelAsync()
    End If
  End Sub

  ''' <summary>
  ''' For OnBackgroundProcessDoWork overrides to check; False when no worker is running.
  ''' </summary>
  Protected ReadOnly Property BackgroundProcessTaskHasRequestedCancellation As Boolean
    Get
      If Me.m_BackgroundWorker Is Nothing OrElse Not Me.m_BackgroundWorker.IsBusy Then
        Return False
      Else
        Return Me.m_BackgroundWorker.CancellationPending
      End If
    End Get
  End Property

  Public ReadOnly Property ContextName As String Implements ICCCApplicationContext.ContextName
    Get
      Return "Screen:" & Me.ScreenName
    End Get
  End Property

  ''' <summary>
  ''' Override to do the periodic work; it is called through ProgressChanged once per interval.
  ''' </summary>
  Protected Overridable Sub OnBackgroundProcessDoWork()

  End Sub

  ''' <summary>
  ''' Ctrl+Shift+C clears all cached data after the user confirms; this handler runs during
  ''' MyBase.OnKeyDown, before the F1 check.
  ''' </summary>
  Private Sub CCCbaseForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
    If e.Control AndAlso e.KeyCode = Keys.C AndAlso e.Shift Then
      If CCCMessagePresentation.ShowAskQuestion("Are you sure you want to clear all cache?", "Clear Cache", Me, Me) Then
        CCCDataCache.RemoveAllCacheData()

      End If
    End If
  End Sub

End Class
