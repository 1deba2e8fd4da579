' Fills the panel with one stacked button for each visible command from the current context's
' command owner. The base panel calls LoadContextItemsIfRequired when loading items for a context,
' which clears old buttons, fetches the commands and lays the buttons out top to bottom. The
' buttons are rebuilt whenever that command list reports a change.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Collections.Generic

Public Class CCCCommandContextPanel
    Inherits CCCbaseContextPanel

#Region "Fields"

    Private WithEvents m_cmds As CCCCommandList

#End Region

#Region "Constructor"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' "Commands" also becomes the default caption that the base restores when the context
        ' clears; outside design time this call also runs SetupCommands.
        SetProperties("Commands", BrivaBexResourcesLibrary.CommandsSmall, BrivaBexResourcesLibrary.CommandsSmall)

    End Sub


#End Region

#Region "Protected Functions"

    Protected Overrides Sub ClearContextItems()
        RemoveCommandButtons()
        m_blnHasLoadedItems = False
        ' Setting the WithEvents field to Nothing unhooks the old list, so its CollectionChanged
        ' no longer rebuilds buttons.
        m_cmds = Nothing
    End Sub

    Protected Overrides Sub LoadContextItemsIfRequired()
        CCCCheck.CheckNotNothing(MyContext, "Context")

        ClearContextItems()

        'Get commands and create buttons
        Dim cmdOwner As ICCCCommandOwner = MyContext.GetCommandOwner
        If pnlCmdButtons.Controls.Count = 0 AndAlso cmdOwner IsNot Nothing Then
            m_cmds = cmdOwner.GetCommands(True)
            CreateCommandButtons()
        End If
    End Sub

    Protected Overridable Sub RemoveCommandButtons()
        'buttons
        Dim tmpList As New List(Of Control)(pnlCmdButtons.Controls.Cast(Of Control))
        pnlCmdButtons.Controls.Clear()
        For Each itm As Control In tmpList
            itm.Dispose()
        Next
    End Sub

    Protected Overridable Sub CreateCommandButtons()
        If pnlCmdButtons.Controls.Count > 0 Then
            RemoveCommandButtons()
        End If

        'Buttons
        Dim intPosition As Integer = 0
        ' intPosition passes ByRef, so each new button advances it by its height: 30-pixel buttons
        ' get tops 0, 30, 60. Invisible commands leave no gap.
        For Each cmd As ICCCCommand In m_cmds
            If cmd.GetIsVisible Then
                pnlCmdButtons.Controls.Add(CreateCommandButton(cmd, intPosition))
            End If
        Next
    End Sub

    Protected Overridable Function CreateCommandButton(ByVal cmd As ICCCCommand, ByRef nextPos As Integer) As Control
        Dim Button1 As CCCLargeCommandButton = New CCCLargeCommandButton(Me.Width)
        Button1.Name = "btn" & cmd.GetCommandName.Replace(" ", "")
        Button1.Left = 0
        Button1.Top = nextPos
        Button1.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        nextPos += Button1.Height
        Button1.TabIndex = Controls.Count + 1
        Button1.TabStop = True

        Button1.Command = cmd

        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Button1)

        Return Button1
    End Function


    ''' <summary>
    ''' Any change to the list rebuilds every button from scratch.
    ''' </summary>
    Private Sub m_cmds_CollectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_cmds.CollectionChanged
        CreateCommandButtons()
    End Sub

#End Region

    ''' <summary>
    ''' Focuses the first enabled button in collection order.
    ''' </summary>
    Private Sub TextBox1_Enter(ByVal sender As Object, ByVal e As EventArgs)
        If pnlCmdButtons.Enabled Then
            For intCounter As Integer = 0 To pnlCmdButtons.Controls.Count - 1
                If pnlCmdButtons.Controls(intCounter).Enabled Then
                    pnlCmdButtons.Controls(intCounter).Focus()
                    Exit For
                End If
            Next
        End If
    End Sub

End Class
