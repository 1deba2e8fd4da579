Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.UI.CommandBars

''' <summary>
''' Base form for all context panels (standard winform-style design)
''' </summary>
''' <remarks></remarks>
<ToolboxItem(False)> _
Public Class CCCbaseContextPanel
    Inherits System.Windows.Forms.UserControl

#Region "Fields"

    ''' <summary>
    ''' This instance exists only to receive ContextChanged. The context the panel shows is
    ''' m_appContext, which is read from GetCurrentContext when the event fires.
    ''' </summary>
    Private WithEvents AppContext As New CCCApplicationContext
    ''' <summary>
    ''' Caption set by SetProperties. It is restored when the context is cleared and is the prefix
    ''' of every composed caption.
    ''' </summary>
    Private m_strDefaultCaption As String = ""
    Private m_appContext As ICCCApplicationContext
    Private m_Image As System.Drawing.Image
    Private m_LargeImage As System.Drawing.Image
    Private m_strCaption As String = ""
    Private m_blnAutoUpdate As Boolean = True
    Private m_blnIsSelected As Boolean = False
    ''' <summary>
    ''' True once items are loaded for the current context, so reselecting the panel does not reload
    ''' them. Derived classes reset it when they clear items.
    ''' </summary>
    Protected m_blnHasLoadedItems As Boolean = False

#End Region

#Region "Constructor"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Writes the caption field directly, so no CaptionChanged is raised. Derived constructors call
    ''' this before the panel has a parent, so IsDesignTime falls back to the environment check.
    ''' </summary>
    Protected Sub SetProperties(ByVal Caption As String, ByVal Image As System.Drawing.Image, ByVal LargeImage As System.Drawing.Image)
        m_strDefaultCaption = Caption
        m_strCaption = m_strDefaultCaption
        m_Image = Image
        m_LargeImage = LargeImage

        If Not IsDesignTime Then
            SetupCommands()
        End If
    End Sub

    ''' <summary>
    ''' Uses the hosting CCCbaseForm's flag when there is one. Otherwise, including before the
    ''' control is parented, it asks CCCEnvironmentLibrary.
    ''' </summary>
    Public ReadOnly Property IsDesignTime() As Boolean
        Get
            Dim frm As CCCbaseForm = TryCast(Me.FindForm(), CCCbaseForm)
            If frm IsNot Nothing Then
                Return frm.IsDesignTime
            Else
                Return CCCEnvironmentLibrary.IsDesignTime()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Ignored while auto-update is off or the panel has no parent. The flag is reset first because
    ''' LoadItems skips a panel that has already loaded.
    ''' </summary>
    Private Sub OnContextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles AppContext.ContextChanged
        If AutoUpdateContextItems AndAlso Me.Parent IsNot Nothing Then
            CCCTrace.TraceMessage("Setting ApplicationContext in Context Panel: {0}", Me.Name)
            m_blnHasLoadedItems = False
            SetContext()
        End If
    End Sub

    Public Sub SetContext()
        Dim ctxt As ICCCApplicationContext = CCCApplicationContext.GetCurrentContext
        SetContext(ctxt)
    End Sub

    ''' <summary>
    ''' Return a count to include it in the caption; Nothing leaves it out.
    ''' </summary>
    Protected Overridable Function FindRecordCount() As Integer?
        Return Nothing
    End Function

    Public Sub ForceRefreshContextPanelCaption()
        Dim ctxtDesc As String = Nothing
        If MyContext IsNot Nothing Then
            ctxtDesc = MyContext.ContextDescription
        End If

        ' Len treats Nothing as 0. With default caption Commands, count 3 and description Smith,
        ' the caption becomes Commands (3) for 'Smith'; with no count it is Commands for 'Smith'.
        If Len(ctxtDesc) > 0 Then
            Dim recordCount As Integer? = FindRecordCount()
            If recordCount IsNot Nothing Then
                Caption = String.Format("{0} ({1}) for '{2}'", m_strDefaultCaption, recordCount.Value, ctxtDesc)
            Else
                Caption = String.Format("{0} for '{1}'", m_strDefaultCaption, ctxtDesc)
            End If
        Else
            Caption = m_strDefaultCaption
        End If
    End Sub

    Public Sub SetContext(ByVal Context As ICCCApplicationContext)
        ' Net effect: m_appContext always ends up equal to Context, including Nothing.
        If m_appContext Is Nothing OrElse m_appContext IsNot Context Then
            m_appContext = Context
        End If

        ' Clearing also drops the context, so MyContext is Nothing afterwards. A direct call with
        ' a new context does not reload items already loaded; only OnContextChanged resets the
        ' flag first.
        If ShouldClearContext() Then
            ClearItems()
            Caption = m_strDefaultCaption
            m_appContext = Nothing
        Else
            LoadItems()
            ForceRefreshContextPanelCaption()
        End If
    End Sub

    ''' <summary>
    ''' Loads only for the selected panel with a context, and at most once until the flag is reset.
    ''' </summary>
    Protected Overridable Sub LoadItems()
        If MyContext IsNot Nothing AndAlso IsSelected AndAlso Not HasLoadedItems Then
            CCCTrace.TraceMessage("Loading Items in Context Panel: {0}", Me.Name)
            LoadContextItemsIfRequired()
            m_blnHasLoadedItems = True
        End If
    End Sub

    ''' <summary>
    ''' Resets the flag so the next LoadItems runs again.
    ''' </summary>
    Protected Overridable Sub ClearItems()
        ClearContextItems()
        m_blnHasLoadedItems = False
    End Sub

    <Browsable(False)> _
    Public Overridable ReadOnly Property MyContext() As EvlaVan.TorbeRel.BrivaBex.ICCCApplicationContext
        Get
            Return m_appContext
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property Image() As System.Drawing.Image
        Get
            Return m_Image
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property LargeImage() As System.Drawing.Image
        Get
            Return m_LargeImage
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the caption for the given context panel.
    ''' </summary>
    ''' <value>The contextPanel caption</value>
    ''' <remarks></remarks>
    <Browsable(False), DefaultValue("")> _
    Public Property Caption() As String
        Get
            Return m_strCaption
        End Get
        Set(ByVal Value As String)
            ' Raises CaptionChanged on every assignment, even when the text is unchanged.
            m_strCaption = Value
            OnCaptionChanged()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether or not the context panel is in charge of automatically updating its context items.
    ''' </summary>
    ''' <value>True for auto-update or false for hard-coded.</value>
    ''' <remarks></remarks>
    <Browsable(True), DefaultValue(True), Description("Gets or sets whether or not the context panel is in charge of automatically updating its context items.")> _
    Public Property AutoUpdateContextItems() As Boolean
        Get
            Return m_blnAutoUpdate
        End Get
        Set(ByVal Value As Boolean)
            ' When False, context changes are ignored and the owner has to call SetContext itself.
            m_blnAutoUpdate = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets whether or not the context panel is currently the selected context panel.
    ''' </summary>
    ''' <value>Is the one true ctxt panel.</value>
    ''' <remarks></remarks>
    <Browsable(False), DefaultValue(False)> _
    Public Property IsSelected() As Boolean
        Get
            Return m_blnIsSelected
        End Get
        Set(ByVal Value As Boolean)
            ' Raises IsSelectedChanged on every assignment, even with the same value. The setter
            ' does not load items itself.
            m_blnIsSelected = Value
            OnIsSelectedChanged()
        End Set
    End Property

    'Put in to prevent auto command load unless context panels open
    Protected Overridable Function GetAreContextPanelsOpen() As Boolean
        ' False when the main form is not a CCCbaseMainForm.
        Dim mainFrm As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
        If mainFrm IsNot Nothing Then
            Return mainFrm.PanelIsOpen
        Else
            Return False
        End If
    End Function

    'Put in to prevent auto command load unless context panels open
    Protected Overridable Function GetAreContextPanelsOpenAndIsThisOneSelected() As Boolean
        Dim mainFrm As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
        If mainFrm IsNot Nothing Then
            Return mainFrm.PanelIsOpen AndAlso IsSelected
        Else
            Return False
        End If
    End Function


    <Browsable(False), DefaultValue(False)> _
    Public ReadOnly Property HasLoadedItems() As Boolean
        Get
            Return m_blnHasLoadedItems
        End Get
    End Property

    Public Sub OnCaptionChanged()
        RaiseEvent CaptionChanged(Me, New EventArgs())
    End Sub

    Public Event CaptionChanged As EventHandler

    Public Overridable Sub OnIsSelectedChanged()
        RaiseEvent IsSelectedChanged(Me, New EventArgs())
    End Sub

    Public Event IsSelectedChanged As EventHandler

#End Region

#Region "Protected Functions"

    Protected Overridable Function ShouldClearContext() As Boolean
        'Clear the screen if the context type is nothing (this is the lowest level of child context currently defined)
        Dim ctxtType As ContextType = Nothing
        ' ctxtType keeps its Nothing default when there is no context.
        If MyContext IsNot Nothing Then
            ctxtType = CCCApplicationContext.GetContextType(MyContext)
        End If

        'If the mycontext is nothing or any other type, (Eg: run new report) then remove the old ones
        If MyContext Is Nothing OrElse ctxtType <> Nothing Then
            Return True
        End If

        Return False
    End Function

    Protected Overridable Sub LoadContextItemsIfRequired()
    End Sub

    ''' <summary>
    ''' Called once from SetProperties, and only at run time.
    ''' </summary>
    Protected Overridable Sub SetupCommands()
    End Sub

    Protected Overridable Sub ClearContextItems()
    End Sub

#End Region

#Region "Public Functions"
    Public Overridable Function GetIsPanelAccessible() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Gets the caption that would be used for the given context..  This is useful to
    ''' determine whether a datapanel shortcut exists for the given context, before
    ''' actually creating it.
    ''' </summary>
    ''' <value>The contextPanel caption</value>
    ''' <remarks></remarks>
    Public Overridable Function GetCaption() As String
        Return Caption
    End Function


#End Region


    ''' <summary>
    ''' Returns Nothing unless PanelControl is a Janus UIPanel whose inner container holds exactly
    ''' one control, and that control is a context panel.
    ''' </summary>
    Public Shared Function FindContextPanel(ByVal PanelControl As Control) As CCCbaseContextPanel
        Dim rtnValue As CCCbaseContextPanel = Nothing

        Dim uiPanel As Janus.Windows.UI.Dock.UIPanel = TryCast(PanelControl, Janus.Windows.UI.Dock.UIPanel)
        If uiPanel IsNot Nothing Then
            If uiPanel.InnerContainer IsNot Nothing AndAlso uiPanel.InnerContainer.Controls.Count = 1 Then
                rtnValue = TryCast(uiPanel.InnerContainer.Controls(0), CCCbaseContextPanel)
            End If
        End If

        Return rtnValue
    End Function

    ''' <summary>
    ''' Same rule as the non-generic overload, with the single child cast to T. A child of another
    ''' type gives Nothing.
    ''' </summary>
    Public Shared Function FindContextPanel(Of T As Control)(ByVal PanelControl As Control) As T
        Dim rtnValue As T = Nothing

        Dim uiPanel As Janus.Windows.UI.Dock.UIPanel = TryCast(PanelControl, Janus.Windows.UI.Dock.UIPanel)
        If uiPanel IsNot Nothing Then
            If uiPanel.InnerContainer IsNot Nothing AndAlso uiPanel.InnerContainer.Controls.Count = 1 Then
                rtnValue = TryCast(uiPanel.InnerContainer.Controls(0), T)
            End If
        End If

        Return rtnValue
    End Function


#Region "Events"

#End Region


End Class
