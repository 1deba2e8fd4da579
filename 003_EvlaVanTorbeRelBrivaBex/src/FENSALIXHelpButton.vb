' A compact help button, 70 to 96 pixels wide and 28 high, that opens a help topic. When it is
' clicked while enabled, a non-empty HelpTopicURL is passed to the help topic list form to open.
' Otherwise the control raises its own Click so the host form can react. ToolTipText reads and
' writes the inner button's tooltip, and the help icon is set when the control loads.
Imports System.ComponentModel

Public Class FENSALIXHelpButton
  Inherits CCCbaseUserControl

#Region " Events "


#End Region

#Region " Methods "

  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

#Region " Implements base user control "

  Protected Overrides ReadOnly Property DefaultMaximumSize() As System.Drawing.Size
    Get
      Return New Size(96, 28)
    End Get
  End Property

  Protected Overrides ReadOnly Property DefaultMinimumSize() As System.Drawing.Size
    Get
      Return New Size(70, 28)
    End Get
  End Property

  ''' <summary>
  ''' This attribute only tells the designer the default value; the text itself is stored on the
  ''' inner button.
  ''' </summary>
  <DefaultValue("Open Help...")>
  Public Property ToolTipText() As String
    Get
      Return Me.btnHelp.ToolTipText
    End Get
    Set(ByVal value As String)
      Me.btnHelp.ToolTipText = value
    End Set
  End Property


#End Region

  Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
    MyBase.OnLoad(e)

    Me.btnHelp.Image = BrivaBexResourcesLibrary.HelpSmall

  End Sub

  Public Sub OpenHelp()

    ' Passes the URL on unchanged; any topic ID, file extension or anchor handling is left to
    ' OpenSelectedHelp.
    FENSALIXHelpTopicListForm.OpenSelectedHelp(Me.HelpTopicURL)

  End Sub

#End Region

#Region " Fields "


#End Region

#Region " Properties "

  ''' <summary>
  ''' The code responds to a single Click on the button, not a double-click. An empty value sends
  ''' clicks to OnClick instead.
  ''' </summary>
  <DefaultValue("")>
  <Description("URL to open help when the control is double-clicked.This can be just a HelpTopicID (guid) 'a7c36d36-aadd-4697-8b4f-a2045542e119' or it can have the file extension 'a7c36d36-aadd-4697-8b4f-a2045542e119.htm' or it can have an html anchor like this: 'a7c36d36-aadd-4697-8b4f-a2045542e119.htm#ActionDataUpdateID'NOTE: If left blank then double clicking does nothing. ")>
  Public Property HelpTopicURL() As String = ""

#End Region

#Region " Events Handlers "

  Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

    If Me.Enabled = True Then

      ' If we are handling the help what we do is use the URL to find the relevant item.

      If Len(Me.HelpTopicURL) > 0 Then
        OpenHelp()
      Else
        ' Passes the click on as this control's own Click event, so handlers attached to the
        ' control still run when no URL is set.
        Me.OnClick(e)
      End If

    End If

  End Sub

#End Region


End Class
