' Attaches drag-and-drop handling to one WinForms control at a time and sorts each DragOver and
' DragDrop by the data it carries: dropped files, a Janus GridEX selected-item collection, or
' anything else. Initialise must run before any drag events arrive. It restores the previous
' control's AllowDrop, turns AllowDrop on for the new control and wires the two private handlers.
' Subclasses override the six hooks, and each default refuses the drag, so a subclass opts in only
' for the kinds it supports. Clear undoes Initialise.
Imports EvlaVan.TorbeRel.VallaDor.CCCCheck

Public MustInherit Class CCCbaseDragDropHandler

#Region " Private Members "

    Private m_TargetControl As Control = Nothing
    ''' <summary>
    ''' Holds the AllowDrop value the target had before Initialise switched it on, so Clear or a
    ''' later Initialise can put it back.
    ''' </summary>
    Private m_blnInitialFormValueForAllowDrop As Boolean = False

#End Region

#Region " Protected Methods "

#Region " Protected Constructors "

    Protected Sub New()
        MyBase.New()
    End Sub

#End Region

    Protected ReadOnly Property TargetControl As Control
        Get
            Return m_TargetControl
        End Get
    End Property

#End Region

#Region " Public Methods "

#Region " Public Methods "

    ''' <summary>
    ''' Order matters: handlers are removed and AllowDrop restored while m_TargetControl still
    ''' points at the old control, otherwise the old control would stay wired and drop-enabled.
    ''' Re-initialising with the same control keeps its original AllowDrop, because it is restored
    ''' before being read again.
    ''' </summary>
    Public Sub Initialise(ByVal TargetControl As Control)

        CheckNotNothing(TargetControl, "TargetControl")

        RemoveEventHandlers()

        If m_TargetControl IsNot Nothing Then
            m_TargetControl.AllowDrop = m_blnInitialFormValueForAllowDrop
        End If

        m_TargetControl = TargetControl
        m_blnInitialFormValueForAllowDrop = m_TargetControl.AllowDrop
        m_TargetControl.AllowDrop = True

        SetupEventHandlers()
    End Sub

    ''' <summary>
    ''' Does nothing when no control is attached, so repeated calls are harmless.
    ''' </summary>
    Public Sub Clear()
        If m_TargetControl IsNot Nothing Then
            m_TargetControl.AllowDrop = m_blnInitialFormValueForAllowDrop
            ' Runs before the field is set to Nothing because RemoveEventHandlers works through
            ' m_TargetControl.
            RemoveEventHandlers()
            m_TargetControl = Nothing
        End If
    End Sub

#End Region

#Region " Private Implementation "

    Private Sub SetupEventHandlers()
        If m_TargetControl IsNot Nothing Then
            ' Removing first prevents a double subscription, which would make each hook run twice
            ' per event.
            RemoveEventHandlers()
            AddHandler m_TargetControl.DragOver, AddressOf ParentForm_DragOver
            AddHandler m_TargetControl.DragDrop, AddressOf ParentForm_DragDrop
        End If
    End Sub

    Private Sub RemoveEventHandlers()
        If m_TargetControl IsNot Nothing Then
            RemoveHandler m_TargetControl.DragOver, AddressOf ParentForm_DragOver
            RemoveHandler m_TargetControl.DragDrop, AddressOf ParentForm_DragDrop
        End If
    End Sub

    ''' <summary>
    ''' Decides the effect shown while hovering. "FileDrop" is tested first, so a payload carrying
    ''' both files and grid rows goes to the file hook.
    ''' </summary>
    Private Sub ParentForm_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent("FileDrop") Then
            Me.OnFileDropStartAction(sender, e)
        ElseIf e.Data.GetDataPresent(GetType(Janus.Windows.GridEX.GridEXSelectedItemCollection)) Then
            Me.OnListDragStartAction(sender, e)
        Else
            Me.OnUnknownStartAction(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same test order as DragOver, so the complete hook matches the start hook chosen for
    ''' the same payload.
    ''' </summary>
    Private Sub ParentForm_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent("FileDrop") Then
            Me.OnFileDropCompleteAction(sender, e)
        ElseIf e.Data.GetDataPresent(GetType(Janus.Windows.GridEX.GridEXSelectedItemCollection)) Then
            Me.OnListDragCompleteAction(sender, e)
        Else
            Me.OnUnknownCompleteAction(sender, e)
        End If
    End Sub

#End Region

#End Region

#Region " Protected and Overridden Methods "

    ''' <summary>
    ''' Each default hook sets the effect to None, which refuses that kind of drag until a subclass
    ''' overrides it.
    ''' </summary>
    Protected Overridable Sub OnFileDropStartAction(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = Windows.Forms.DragDropEffects.None
    End Sub

    Protected Overridable Sub OnListDragStartAction(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = Windows.Forms.DragDropEffects.None
    End Sub

    Protected Overridable Sub OnUnknownStartAction(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = Windows.Forms.DragDropEffects.None
    End Sub

    Protected Overridable Sub OnFileDropCompleteAction(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = Windows.Forms.DragDropEffects.None
    End Sub

    Protected Overridable Sub OnListDragCompleteAction(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = Windows.Forms.DragDropEffects.None
    End Sub

    Protected Overridable Sub OnUnknownCompleteAction(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = Windows.Forms.DragDropEffects.None
    End Sub

#End Region

End Class


''' <summary>
''' Event data carrying a drag-drop handler instance; the property starts as Nothing and is set
''' after construction.
''' </summary>
Public Class DragDropHandlerEventArgs
    Inherits EventArgs

#Region " Private Members "

    Private m_DragDropHandler As CCCbaseDragDropHandler = Nothing

#End Region

#Region " Properties "

    Public Property DragDropHandler As CCCbaseDragDropHandler
        Get
            Return m_DragDropHandler
        End Get
        Set(value As CCCbaseDragDropHandler)
            m_DragDropHandler = value
        End Set
    End Property

#End Region

    Public Sub New()
        'Do nothing.
    End Sub

End Class
