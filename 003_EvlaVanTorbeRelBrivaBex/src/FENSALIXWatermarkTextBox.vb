' Extends the TextBox to paint a hint text while it is empty and to select its text on entry.
' TextChanged, LostFocus and control creation all switch the hint on or off: UserPaint is enabled
' and OnPaint draws the hint while the text is empty, and native painting comes back when text is
' present. The font is saved when the hint is shown and restored when it is hidden. Text is
' selected on keyboard entry, or on the first mouse-up after entry depending on the parent edit
' box.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Watermark Textbox
''' </summary>
Public Class FENSALIXWatermarkTextBox
    Inherits TextBox

    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            MyBase.BackColor = value
        End Set
    End Property

#Region "Properties"
    Private oldFont As Font = Nothing
    Private waterMarkTextEnabled As Boolean = False
    Private _waterMarkColour As Color = Color.Empty
    <FENSALIXSpellCheckerIgnore()>
    Public Property WaterMarkColor() As Color
        Get
            ' An unset colour falls back to the standard read-only field text colour, which is
            ' then kept in the field.
            If _waterMarkColour = Nothing Then
                _waterMarkColour = BrivaBexStandardAppearanceLibrary.ReadOnlyColourFieldText
            End If
            Return _waterMarkColour
        End Get
        Set(ByVal value As Color)
            _waterMarkColour = value
            Invalidate()
        End Set
    End Property

    Private _waterMarkText As String = ""
    <DefaultValue("")> _
    Public Property WaterMarkText() As String
        Get
            Return _waterMarkText
        End Get
        Set(ByVal value As String)
            _waterMarkText = value
            Invalidate()
        End Set
    End Property
#End Region

    Public Sub New()
        JoinEvents(True)
    End Sub

#Region "MethodsEventHandlers"

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        WaterMark_Toggle(Nothing, Nothing)
    End Sub

    Protected Overrides Sub OnPaint(ByVal args As PaintEventArgs)
        ' Nothing is drawn unless a hint is set. The hint, or the current text when the hint is
        ' off, is drawn at the top-left in the hint colour.
        If Len(WaterMarkText) > 0 Then
            Using font As New Font(Me.Font.FontFamily, Me.Font.Size, Me.Font.Style, Me.Font.Unit)
                Using brush As New SolidBrush(WaterMarkColor)
                    args.Graphics.DrawString(If(waterMarkTextEnabled, WaterMarkText, Me.Text), font, brush, New PointF(0, 0))
                End Using
            End Using
        End If
        MyBase.OnPaint(args)
    End Sub

    Private Sub JoinEvents(ByVal join As Boolean)
        If join Then
            AddHandler Me.TextChanged, New EventHandler(AddressOf WaterMark_Toggle)
            AddHandler Me.LostFocus, New EventHandler(AddressOf WaterMark_Toggle)
            AddHandler Me.FontChanged, New EventHandler(AddressOf WaterMark_FontChanged)
        End If
    End Sub

    Private Sub WaterMark_Toggle(ByVal sender As [Object], ByVal args As EventArgs)
        ' Empty or Nothing text turns the hint on, and any other text turns it off.
        If Len(Me.Text) <= 0 Then
            EnableWaterMark()
        Else
            DisableWaterMark()
        End If
    End Sub

    Private Sub EnableWaterMark()
        If Len(WaterMarkText) > 0 Then
            ' A copy of the current font is kept so DisableWaterMark can put it back.
            oldFont = New Font(Me.Font.FontFamily, Me.Font.Size, Me.Font.Style, Me.Font.Unit)
            ' UserPaint routes drawing through OnPaint so the hint can be painted;
            ' DisableWaterMark turns it off to hand painting back to the native edit box.
            SetStyle(ControlStyles.UserPaint, True)
            waterMarkTextEnabled = True
            Refresh()
        End If
    End Sub

    Private Sub DisableWaterMark()
        If Len(WaterMarkText) > 0 Then
            ' The flag is cleared before the font is restored, so the FontChanged this raises does
            ' not overwrite the saved font.
            waterMarkTextEnabled = False
            SetStyle(ControlStyles.UserPaint, False)
            If oldFont IsNot Nothing Then
                Me.Font = New Font(oldFont.FontFamily, oldFont.Size, oldFont.Style, oldFont.Unit)
            End If
        End If
    End Sub

    Private Sub WaterMark_FontChanged(ByVal sender As [Object], ByVal args As EventArgs)
        ' While the hint is showing, font changes update the saved copy so the new font survives
        ' DisableWaterMark.
        If waterMarkTextEnabled Then
            oldFont = New Font(Me.Font.FontFamily, Me.Font.Size, Me.Font.Style, Me.Font.Unit)
            Refresh()
        End If
    End Sub

    Protected Overrides Sub OnEnter(e As EventArgs)
        MyBase.OnEnter(e)
        ' Selecting all on entry is limited to entries with no mouse button down. A mouse entry
        ' instead waits for OnMouseUp.
        If Control.MouseButtons = Nothing Then 'nothing is pressed on entry - so it cannot actually be a mouse click
            AutoSelectAll()
            _focused = True
        End If
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        MyBase.OnLeave(e)
        ' Only a selection made by AutoSelectAll is collapsed to the start on leaving.
        If _focused Then
            Me.Select(0, 0)
        End If
        _focused = False
    End Sub

    Dim _focused As Boolean
    Protected Overrides Sub OnMouseUp(mevent As MouseEventArgs)
        MyBase.OnMouseUp(mevent)
        ' Only the first mouse-up after entering can select all. This happens only under a
        ' FENSALIXEditBoxOld parent, and only when nothing is already selected.
        If _focused = False Then
            Dim fld As FENSALIXEditBoxOld = TryCast(Me.Parent, FENSALIXEditBoxOld)
            If fld IsNot Nothing Then
                If fld.DoesControlLiveInGrid = False Then
                    If Me.SelectionLength = 0 Then
                        If fld.ShouldSelectAllTextWhenFocus Then
                            AutoSelectAll()
                            _focused = True
                        End If
                    End If
                Else    'For in grid editboxes we need to allow the user to place a cursor  - so only do it if the user hasn't special selected a portion of text.
                    If Me.SelectionLength = 0 Then
                        ' In a grid, the text is selected only when the caret sits at position 0.
                        If Me.SelectionStart = 0 Then
                            AutoSelectAll()
                            _focused = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub AutoSelectAll()
        ' Only single-line, editable boxes have their text selected.
        If Me.Multiline = Nothing AndAlso Me.ReadOnly = False Then
            Me.SelectAll()
        End If
    End Sub

#End Region

End Class
