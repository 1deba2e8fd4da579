' Shows an info icon whose Janus super tip combines the Tooltip text with a note about
' double-click help, and opens the help topic on double-click. UpdateTooltip rebuilds the tip at
' load and on every Tooltip assignment. The note therefore reflects HelpTopicURL as it stood when
' UpdateTooltip last ran.
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexResourcesLibrary
Imports EvlaVan.TorbeRel.VallaDor.CCCStringLibrary
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXEnvironmentLibrary
Imports System.ComponentModel

<ToolboxItem(True)> _
<DesignTimeVisible(True)> _
Public Class FENSALIXTooltip



    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        Me.lbl.Image = InfoSmall

        UpdateTooltip()
    End Sub

    ''' <summary>
    ''' Skipped at design time. With Tooltip "Abc" and a URL set, the tip is "Abc", a blank line,
    ''' then the note. With only a URL, the tip is the note alone. With neither, the icon is hidden.
    ''' </summary>
    Private Sub UpdateTooltip()
        ' If the application is not in design mode
        If IsDesignTime() = False Then

            Dim SuperTipText As String = Me.Tooltip

            If Len(Me.HelpTopicURL) > 0 Then
                If Len(SuperTipText) > 0 Then SuperTipText = SuperTipText & vbNewLine & vbNewLine
                SuperTipText = SuperTipText & "NOTE: Double-click to open more information in help"
            End If

            If Len(SuperTipText) > 0 Then

                ' Create a new super tip setting method attached to the label
                ' for the Validation messages
                Dim NewSuperTip As New Janus.Windows.Common.SuperTipSettings()
                NewSuperTip.Text = WrapLines(SuperTipText)
                ' Any exception from SetSuperTip is swallowed, and the icon is shown regardless.
                Try
                    JanusSuperTip1.SetSuperTip(Me.lbl, NewSuperTip)
                Catch ex As Exception
                    ' To avoid having to handle an unexpected error when it is
                    ' encountered for the first time 
                End Try
                Me.lbl.Visible = True
            Else
                ' Don't display the tooltip as there are no message
                JanusSuperTip1.ClearToolTipArea()
                Me.lbl.Visible = False

            End If

        End If


    End Sub

    ''' <summary>
    ''' Backing field for Tooltip. The setter refreshes the tip immediately.
    ''' </summary>
    Private m_Tooltip As String
    <DefaultValue("")> _
    <Description("Gets or Sets the Tooltip text that will be shown to the user when they hover their mouse over the control.")> _
    Public Property Tooltip() As String
        Get
            Return m_Tooltip
        End Get
        Set(ByVal value As String)
            m_Tooltip = value
            UpdateTooltip()
        End Set
    End Property

    <DefaultValue("")> _
    <Description("URL to open help when the control is double-clicked." & _
         "This can be just a HelpTopicID (guid) 'a7c36d36-aadd-4697-8b4f-a2045542e119' " & _
         "or it can have the file extension 'a7c36d36-aadd-4697-8b4f-a2045542e119.htm' " & _
             "or it can have an html anchor like this: 'a7c36d36-aadd-4697-8b4f-a2045542e119.htm#ActionDataUpdateID'" & _
             "NOTE: If left blank then double clicking does nothing. ")> _
    Public Property HelpTopicURL As String = ""

#Region "Help Topic & Interface Part ID"


    Private Sub lbl_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbl.MouseDoubleClick
        ' Help opens only when a URL is set. The base double-click handling runs in either case.
        If Len(Me.HelpTopicURL) > 0 Then
            FENSALIXHelpTopicListForm.OpenSelectedHelp(HelpTopicURL)
        End If
        MyBase.OnMouseDoubleClick(e)
    End Sub
#End Region


End Class
