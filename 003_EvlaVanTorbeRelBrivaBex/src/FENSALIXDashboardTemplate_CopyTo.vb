' Lets the user pick users and copies a dashboard template to them. The constructor looks up the
' tab row by its ID and keeps it in m_Tab, which the copy step later reads for the template name
' and template ID. Clicking the copy button first checks that a user is selected. It then asks for
' confirmation, runs the library copy under a wait cursor, reports success and resets the
' selection grids.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDashboardTemplate_CopyTo
    Inherits FENSALIXBaseDialogForm


    Public Sub New(ByVal Tab As FENSALIX_Dashboard_TabRow)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        btnCopyTo.Image = BrivaBexResourcesLibrary.PushOutDashboard

        ' The passed row is swapped for the one found by its TabID, so TemplateName and
        ' TabTemplateID are later read from that row. TabID must hold a value here.
        Tab = FENSALIX_Dashboard_TabDataTable.FindTab(Tab.TabID.Value)
        m_Tab = Tab

        SetTitles(Tab)
    End Sub

    Public Overridable Sub SetTitles(ByVal TabTemplate As FENSALIX_Dashboard_TabRow)
        lblTitle.Text = "Select the users you wish to copy the dashboard template '" + TabTemplate.TemplateName + "' to."
        Me.Text = "Copy Dashboard Template To ..."
    End Sub

    Public ReadOnly Property SelectedUsers As List(Of Guid)
        Get
            Return FensalixDashboardUserSelection1.SelectedUsers
        End Get
    End Property

    Private Sub btnCopyTo_Click(sender As Object, e As EventArgs) Handles btnCopyTo.Click


        If SelectedUsers.Count = 0 Then
            FENSALIXMessagePresentation.ShowMessage("Please select at least one user.", "Select a user", Me.FindForm, btnCopyTo, MessageIconType.WarningMessage)
            Exit Sub
        End If

        CopyDashboardToUsers()

    End Sub

    Private m_Tab As FENSALIX_Dashboard_TabRow

    Public Overridable Sub CopyDashboardToUsers()

        ' This repeats the click handler's check because the method is public and overridable and
        ' can be called without it.
        If SelectedUsers.Count > 0 Then
            If FENSALIXMessagePresentation.ShowAskQuestion("The dashboard of the selected users will be replaced with the template '" + m_Tab.TemplateName + "'" + vbCrLf + "Do you wish to continue?", "Copy To", Me, btnCopyTo) Then

                ' Put the wait cursor in place to show the user that some process is running.

                ' Replace the Dashbord Template of the selection users
                Me.FindForm.Cursor = Cursors.WaitCursor
                ' If the copy throws, Finally still restores the cursor, and the exception skips
                ' the success message and the grid reset.
                Try
                    EvlaVan.TorbeRel.VallaDor.FENSALIXDashboardLibrary.CopyDashboardTemplateTo(m_Tab.TabTemplateID.Value, SelectedUsers, False)
                Finally
                    Me.FindForm.Cursor = Cursors.Default
                End Try

                FENSALIXMessagePresentation.ShowMessage("The dashboard template was successfully copied to the selected users.", "Success", Me.FindForm, btnCopyTo, MessageIconType.InfoMessage)
                FensalixDashboardUserSelection1.ResetGrids()
            End If
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
