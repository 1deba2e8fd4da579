Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Button control with built in use of command objects - this allows us easy control over the appearance of a button without having to update the code on the form everywhere that it needs to appear.
''' </summary>
''' <remarks></remarks>
<System.ComponentModel.Description("Button that can be associated with a Command object")> _
Public Class CCCCommandButton
  Inherits CCCButton

  ''' <summary>
  ''' The command assigned to this control
  ''' </summary>
  Private WithEvents m_cmd As ICCCCommand
  Private m_strCustomButtonText As String
  Private m_blnTextIsHidden As Boolean
  ''' <summary>
  ''' The command assigned to this control
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Property Command() As ICCCCommand
    Get
      Return m_cmd
    End Get
    Set(ByVal Value As ICCCCommand)
      m_cmd = Value
      SetProperties()
    End Set
  End Property

  <System.ComponentModel.DefaultValue(CType(Nothing, String))> _
  <System.ComponentModel.Description("Custom text for the button control. If not specified then the Text displayed on the Button will be set by the command assigned to this control.")> _
  Public Overloads Property Text() As String
    Get
      Return m_strCustomButtonText
    End Get
    Set(ByVal Value As String)
      m_strCustomButtonText = Value
      SetProperties()
    End Set
  End Property

  <System.ComponentModel.DefaultValue(False)> _
  <System.ComponentModel.Description("If True, the button does not display the text from the command, only the icon")> _
  Public Property TextIsHidden() As Boolean
    Get
      Return m_blnTextIsHidden
    End Get
    Set(ByVal Value As Boolean)
      m_blnTextIsHidden = Value
      SetProperties()
    End Set
  End Property
  ''' <summary>
  ''' Execute the command - note that everywhere else in code we would normally execute a command by calling the Execute method directly, not through an event like this.
  ''' </summary>
  ''' <param name="e"></param>
  Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
    ' The command runs only while the button is enabled, visible and has a command. The base
    ' click is raised afterwards in every case, including when nothing ran or the command threw.
    If Me.Enabled AndAlso Visible AndAlso Not m_cmd Is Nothing Then
      Try
        m_cmd.Execute(Me)
      Catch ex As Exception
        ' In debugging mode the exception propagates to the caller. Otherwise it is shown to the
        ' user against this button's form, and the click completes normally.
        If CCCEnvironmentLibrary.ShouldOptimiseForDebugging() Then Throw
        CCCMessagePresentation.ShowExceptionMessage(ex, Me.FindForm(), Me)

      End Try
    End If
    MyBase.OnClick(e)
  End Sub

  Private Sub m_cmd_PropertiesChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_cmd.PropertiesChanged
    SetProperties()
  End Sub
  ''' <summary>
  ''' Set the button properties depending on the command.
  ''' </summary>
  ''' <remarks></remarks>
  Protected Friend Overridable Sub SetProperties()
    ' At design time the control shows static command values (or its own Name) and never calls
    ' the runtime Get methods below.
    If IsDesignTime Then
      Try
        MyBase.Text = Name
        Dim c As CCCbaseCommand = TryCast(m_cmd, CCCbaseCommand)
        If Not c Is Nothing Then
          MyBase.Text = c.CommandName
          Image = c.Icon
          ImageSize = New System.Drawing.Size(16, 16)
          Visible = c.IsVisible
          Enabled = c.IsEnabled
        End If
        If m_blnTextIsHidden Then
          MyBase.Text = Nothing
        End If
      Catch ex As Exception

      End Try
    Else
      ' Without a command, owner or table, the button is hidden and disabled, and the text,
      ' tooltip and icon are left unchanged.
      If m_cmd Is Nothing OrElse m_cmd.Owner Is Nothing OrElse m_cmd.Table Is Nothing Then
        Visible = False
        Enabled = False
      Else
        SetText()
        SetToolTipText()
        SetIcon()

        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)

        Dim blnIsVisible As Boolean = m_cmd.GetIsVisible()
        ' A hidden command is never enabled, whatever GetIsEnabled returns.
        Dim blnIsEnabled As Boolean = blnIsVisible AndAlso m_cmd.GetIsEnabled()

        Visible = blnIsVisible
        ' The owner's TemporarilyDisableAllCommands flag overrides every command's own enabled
        ' state.
        If m_cmd.Owner IsNot Nothing Then blnIsEnabled = blnIsEnabled AndAlso Not m_cmd.Owner.GetCommands(False).TemporarilyDisableAllCommands

        ' Enabled is only written when there is no parent, or when the parent is enabled and the
        ' value differs. Under a disabled parent the button keeps its current Enabled value.
        If Me.Parent Is Nothing OrElse (Me.Parent.Enabled AndAlso Enabled <> blnIsEnabled) Then
          'I was getting some errors where this wasn't working in IsDesignTime mode, which suggested to me that we were somehow in IsDesignTime mode even though one of the previous calls should have failed.
          'If that was true, then this was throwing an error here because the control was disabled, and this (and possibly other things) might not work. I wasn't sure exactly how the control became disabled though ... maybe the error was deep within nested code and left everything half-set-up?
          'Regardless, if the control is disabled (ie either not visible or on a disabled tab) then this query is safe and wouldn't throw an exception, so I think this still works.
          Enabled = blnIsEnabled
        End If

        Refresh()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Set the text for this control
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overridable Sub SetText()
    If m_blnTextIsHidden Then
      MyBase.Text = Nothing
    ElseIf Len(m_strCustomButtonText) > 0 Then
      'If custom button text specified then use that
      MyBase.Text = m_strCustomButtonText
    Else
      MyBase.Text = m_cmd.GetCommandName()
    End If
  End Sub

  ''' <summary>
  ''' Set the tool tip for this control
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overridable Sub SetToolTipText()
    Dim strToolTipText As String = m_cmd.GetCommandDescription()
    Dim strShortCutKeys As String = GetShortCutKeysText(m_cmd.GetShortCutKeys)
    ' For example, description "Save record" with Ctrl+S gives "Save record " followed by a new
    ' line and "(Shortcut Keys: Ctl+S)".
    If Len(strShortCutKeys) > 0 Then strToolTipText &= " " & vbNewLine & "(Shortcut Keys: " & strShortCutKeys & ")"
    ' With the text hidden, the tooltip is the only place the command name appears, so it goes
    ' first.
    If m_blnTextIsHidden Then strToolTipText = m_cmd.GetCommandName() & vbNewLine & strToolTipText
    ' Every ampersand is removed, both mnemonic markers and literal ones.
    MyBase.ToolTipText = strToolTipText.Replace("&", "")
  End Sub

  ''' <summary>
  ''' Set the icon for this control
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overridable Sub SetIcon()
    Dim imgIcon As System.Drawing.Image = m_cmd.Icon
    If imgIcon IsNot Nothing Then
      Dim bmpIcon As Bitmap = TryCast(imgIcon, Bitmap)
      ' Only Bitmap icons are recoloured. GetIsCoreCommand is False for disabled commands, so a
      ' disabled core command keeps its original icon.
      If GetIsCoreCommand() AndAlso bmpIcon IsNot Nothing Then
        Dim objIconColour As Color
        If GetCoreCommandColour() = BrivaBexStandardAppearanceLibrary.CoreCommandColourPrimary Then
          objIconColour = CCCHSLColour.BlendColours(BrivaBexStandardAppearanceLibrary.GridHighlightColour, Color.White, 1.0)
        Else
          objIconColour = Color.White
        End If
        imgIcon = CCCImageLibrary.ChangeImageColour(bmpIcon, objIconColour, True, BrivaBexStandardAppearanceLibrary.GridHighlightColour)
      End If
    End If
    Image = imgIcon
    ' The 16 pixel icon size is scaled, unlike the fixed 16x16 used at design time.
    ImageSize = New System.Drawing.Size(BrivaBexStandardAppearanceLibrary.GetScaledValue(16), BrivaBexStandardAppearanceLibrary.GetScaledValue(16))
  End Sub


  ''' <summary>
  ''' Get the text to display for a Shortcut Keys definition
  ''' </summary>
  ''' <param name="ShortCutKey"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Shared Function GetShortCutKeyText(ByVal ShortCutKey As System.Windows.Forms.Keys) As String
    ' No key (zero) gives Nothing, and GetShortCutKeysText skips it.
    If ShortCutKey = 0 Then Return Nothing
    ' KeyEventArgs splits the combined Keys value into KeyCode and the Shift, Alt and Control
    ' flags.
    Dim e As New System.Windows.Forms.KeyEventArgs(ShortCutKey)
    Dim strReturn As String
    Select Case e.KeyCode
      Case Keys.OemPeriod
        strReturn = "."
      Case Keys.Next
        strReturn = "Page dn"
      Case Keys.Prior
        strReturn = "Page up"
      Case Keys.Escape
        strReturn = "Esc"
      Case Else
        strReturn = e.KeyCode.ToString()
    End Select
    ' Each prefix wraps the previous one, so Control+Alt+U reads "Ctl+Alt+U".
    If e.Shift Then strReturn = "Shift+" & strReturn
    If e.Alt Then strReturn = "Alt+" & strReturn
    If e.Control Then strReturn = "Ctl+" & strReturn
    Return strReturn
  End Function

  ''' <summary>
  ''' Get the text to display for a List of Shortcut Keys
  ''' </summary>
  ''' <param name="ShortCutKeys"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Shared Function GetShortCutKeysText(ByVal ShortCutKeys As List(Of System.Windows.Forms.Keys)) As String
    Dim sbKeys As New System.Text.StringBuilder()
    If ShortCutKeys IsNot Nothing Then
      For Each objkey As Windows.Forms.Keys In ShortCutKeys
        Dim strThisKey As String = GetShortCutKeyText(objkey)
        If Len(strThisKey) > 0 Then
          ' Keys are joined as "Ctl+S , F2". A null list gives an empty string.
          If sbKeys.Length > 0 Then sbKeys.Append(" , ")
          sbKeys.Append(strThisKey)
        End If
      Next
    End If

    Return sbKeys.ToString
  End Function

  Protected Overrides Sub Dispose(disposing As Boolean)
    MyBase.Dispose(disposing)
    ' Clearing the WithEvents field detaches PropertiesChanged, so the command no longer holds a
    ' reference to this disposed button.
    m_cmd = Nothing
  End Sub

  ''' <summary>
  ''' Returns True if this button has a command, and it's one of our core commands
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function GetIsCoreCommand() As Boolean
    Dim blnIsCoreCommand As Boolean = False
    Dim cmd As CCCbaseCommand = TryCast(m_cmd, CCCbaseCommand)
    If cmd IsNot Nothing Then
      blnIsCoreCommand = cmd.GetIsCoreCommand() AndAlso cmd.IsEnabled
    End If
    Return blnIsCoreCommand
  End Function

  ''' <summary>
  ''' Get the colour of the icon for a Core Command
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function GetCoreCommandColour() As Color
    Dim objColour As Color
    Dim cmd As CCCbaseCommand = TryCast(m_cmd, CCCbaseCommand)
    If cmd IsNot Nothing Then
      objColour = cmd.GetCoreCommandColour
    Else
      ' Buttons whose command is not a CCCbaseCommand default to the primary core colour.
      objColour = BrivaBexStandardAppearanceLibrary.CoreCommandColourPrimary
    End If


    Return objColour
  End Function

End Class
