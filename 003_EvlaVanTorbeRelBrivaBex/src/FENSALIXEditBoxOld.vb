' Adds two things to a grid edit box: a watermark text box as its inner editor and an optional
' clear button. It also caches whether the box sits in a grid. Focus, text-change and key events
' all call UpdateClearButton, which builds the button on first need through GetClearButton and
' toggles its visibility. Clicking the button raises a cancelable ClearButtonClicked event. If no
' handler cancels it, ClearText copies the text to the clipboard and empties the box. Ctrl+X calls
' ClearText directly and skips the event.
Imports Janus.Windows.EditControls
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' If you need to: add this control to a form using the Toolbox. 
''' If you need to: set the type of the data to be entered in this control by assigning a value to the DataType property of object using the Property Browser. 
''' Alternatively, you can assign this value in your code. The most common data types are Double, Integer, String, Date, and Currency.
''' If you need to: according to individual preference, specify the CustomFormat to display the numeric data.
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.ToolboxItem(True)>
<System.ComponentModel.DesignTimeVisible(True)>
Public Class FENSALIXEditBoxOld
    Inherits Janus.Windows.GridEX.EditControls.EditBox


    Private m_DefaultEditControl As TextBox
    Protected Overrides ReadOnly Property DefaultEditControl() As TextBox
        Get
            ' The watermark text box is built once, on first request, and that same instance is
            ' returned on every later call.
            If Me.m_DefaultEditControl Is Nothing Then
                Me.m_DefaultEditControl = New FENSALIXWatermarkTextBox
            End If
            Return Me.m_DefaultEditControl
        End Get
    End Property

    Private m_blnDoesControlLiveInGrid As Boolean?
    Public ReadOnly Property DoesControlLiveInGrid As Boolean
        Get
            If m_blnDoesControlLiveInGrid.HasValue Then
                Return m_blnDoesControlLiveInGrid.Value
            Else
                ' With no parent yet, the answer is False and nothing is cached, so a later call
                ' made once the box is parented still does the real lookup.
                If Me.Parent Is Nothing Then Return False

                Dim blnDoesControlLiveInGrid As Boolean = FENSALIXFormLibrary.GetDoesControlLiveInGrid(Me)
                ' After the first lookup with a parent, the result stays fixed even if the box is
                ' later moved to another parent.
                m_blnDoesControlLiveInGrid = blnDoesControlLiveInGrid
                Return m_blnDoesControlLiveInGrid.Value
            End If
        End Get
    End Property

    <System.ComponentModel.DefaultValue(""), _
    System.ComponentModel.Description("Greyed out faint Text that will be displayed to user before they have typed anything into the Text box.")> _
    Public Property WatermarkText() As String
        Get
            ' The watermark only works when the inner TextBox is a FENSALIXWatermarkTextBox.
            ' Otherwise the getter returns Nothing and the setter does nothing.
            Dim ctlEditBox As FENSALIXWatermarkTextBox = TryCast(Me.TextBox, FENSALIXWatermarkTextBox)
            If ctlEditBox IsNot Nothing Then
                Return ctlEditBox.WaterMarkText
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal NewValue As String)
            Dim ctlEditBox As FENSALIXWatermarkTextBox = TryCast(Me.TextBox, FENSALIXWatermarkTextBox)
            If ctlEditBox IsNot Nothing Then
                ctlEditBox.WaterMarkText = NewValue
            End If
        End Set
    End Property


    Public Event ClearButtonClicked(ByVal e As System.ComponentModel.CancelEventArgs)

    Protected m_HasClearButton As AutoBoolean = AutoBoolean._2_False

    <System.ComponentModel.DefaultValue(2), _
 System.ComponentModel.Description("If set to True then will show the [x] button for clearing the text. Defaults to False at the moment, make it default to True later on perhaps.")> _
    Public Property HasClearButton() As AutoBoolean
        Get
            Return Me.m_HasClearButton
        End Get
        Set(ByVal value As AutoBoolean)
            Me.m_HasClearButton = value
        End Set
    End Property

    Public Overridable Function GetHasClearButton() As Boolean
        ' Only _1_True turns the button on. Every other value, including the field's initial
        ' value, means no button.
        Return Me.m_HasClearButton = AutoBoolean._1_True
    End Function

    Protected Friend Overridable Sub UpdateClearButton(ByVal HasClearButton As Boolean)
        ' When the button is off, nothing runs here, so a button that is already visible is left
        ' as it is.
        If HasClearButton Then
            ' The button shows only when the box has text, has focus, is enabled and is not
            ' read-only. Losing focus or emptying the text hides it again.
            If Len(Me.Text) > 0 AndAlso Me.Focused AndAlso Me.Enabled AndAlso Not Me.ReadOnly Then
                If Me.m_btnClear Is Nothing Then Me.m_btnClear = Me.GetClearButton
                ' Narrow boxes never show the button: a width of 70 hides it, while 71 shows it.
                Me.m_btnClear.Visible = Me.Width > 70
            Else
                If Me.m_btnClear IsNot Nothing Then Me.m_btnClear.Visible = False
            End If
        End If
    End Sub

    Private WithEvents m_btnClear As FENSALIXButton
    Protected Friend Overridable Function GetClearButton() As FENSALIXButton
        Dim ctlMe As System.Windows.Forms.Control = Me

        If m_btnClear Is Nothing Then
            Dim btnClear As New FENSALIXButton
            btnClear.StandardButtonSize = StandardButtonSize.Custom
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(btnClear)
            btnClear.Width = 15

            ' A box of height 25 gets a 16-high button, and a box of height 18 gets a 14-high one,
            ' leaving room for the 2-pixel top offset.
            If ctlMe.Height > 20 Then
                btnClear.Height = 16
            Else
                btnClear.Height = ctlMe.Height - 4
            End If
            btnClear.Top = 2
            btnClear.TabStop = False
            btnClear.Image = BrivaBexResourcesLibrary.Clear
            btnClear.ImageHorizontalAlignment = Janus.Windows.EditControls.ImageHorizontalAlignment.Near
            btnClear.ImageVerticalAlignment = Janus.Windows.EditControls.ImageVerticalAlignment.Near

            btnClear.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
            ' The button sits at the right edge. For a 200-wide box, Left is 200-15-1=184. An edit
            ' button moves it to 165, and a vertical scroll bar moves it 20 further left. The
            ' right anchor keeps it in place when the box is resized.
            btnClear.Left = ctlMe.Width - btnClear.Width - 1

            If Me.ButtonStyle <> Janus.Windows.GridEX.EditControls.EditButtonStyle.None Then btnClear.Left = btnClear.Left - 19
            If Me.ScrollBars = System.Windows.Forms.ScrollBars.Both OrElse Me.ScrollBars = System.Windows.Forms.ScrollBars.Vertical Then btnClear.Left = btnClear.Left - 20

            ctlMe.Controls.Add(btnClear)
            ' Index 0 puts the button at the front of the z-order so it draws over the inner
            ' editor.
            ctlMe.Controls.SetChildIndex(btnClear, 0)
            btnClear.ToolTipText = "Clear Text"

            Me.m_btnClear = btnClear
        End If
        ' Visibility is set on every call, so a button that already exists also follows the width
        ' rule.
        Me.m_btnClear.Visible = Me.Width > 70

        Return Me.m_btnClear
    End Function

    Private Sub m_btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_btnClear.Click
        OnClearButtonClicked(New System.ComponentModel.CancelEventArgs)
    End Sub

    Protected Overridable Sub OnClearButtonClicked(e As System.ComponentModel.CancelEventArgs)
        RaiseEvent ClearButtonClicked(e)
        ' A ClearButtonClicked handler can set Cancel to keep the text as it is.
        If Not e.Cancel Then
            ClearText()
        End If
    End Sub

    Protected Overridable Sub ClearText()
        If Len(Me.Text) > 0 Then
            ' The text is copied to the clipboard before clearing so it can be pasted back. Empty
            ' text leaves the clipboard unchanged.
            System.Windows.Forms.Clipboard.SetText(Me.Text)
        End If
        Me.Text = ""
    End Sub

    Private Sub FENSALIXEditBox_LostFocus(sender As Object, e As EventArgs) Handles MyClass.LostFocus
        Me.UpdateClearButton(Me.GetHasClearButton)
    End Sub
    Private Sub FENSALIXEditBox_GotFocus(sender As Object, e As EventArgs) Handles MyClass.GotFocus
        Me.UpdateClearButton(Me.GetHasClearButton)
    End Sub
    Private Sub FENSALIXEditBox_TextChanged(sender As Object, e As EventArgs) Handles MyClass.TextChanged
        Me.UpdateClearButton(Me.GetHasClearButton)
    End Sub

    Private Sub FENSALIXEditBox_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyClass.KeyDown
        ' Ctrl+X is taken over only when the clear button is on and the box is editable. It clears the whole text
        ' whatever the selection, and is marked handled.
        If e.Control AndAlso e.KeyCode = System.Windows.Forms.Keys.X AndAlso Me.GetHasClearButton AndAlso Not Me.ReadOnly Then
            ' Marking the key handled keeps the default cut behaviour from running as well.
            e.Handled = True
            Me.ClearText()
        End If
    End Sub


    Public Overridable Function ShouldSelectAllTextWhenFocus() As Boolean
        Return False
    End Function

    Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
        MyBase.ScaleControl(factor, specified)
        ' The scaled flag is set only after the base class has finished scaling.
        Me.SetHasControlBeenScaled(True)
    End Sub

End Class
