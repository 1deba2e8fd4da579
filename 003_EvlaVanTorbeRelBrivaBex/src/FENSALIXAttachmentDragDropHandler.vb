' Lets the user drop files from the file system onto a control to attach them to the record in the
' current details form. While hovering, the Link effect is offered only when the application
' context is a details form and the attachment table grants add permission. On drop, the user
' confirms, and each file is added through FENSALIXAttachmentLibrary. Problems are collected in
' one broken-rules list and shown together, then the main form's attachment panel is reloaded.
' Grid-row and unknown drags keep the base class refusal.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.IO
Imports System.Text

Public Class FENSALIXAttachmentDragDropHandler
    Inherits CCCbaseDragDropHandler

#Region " Public Methods "

#Region " Constructor "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Link is the only effect offered, so the drag source must allow linking for the drop to be
    ''' accepted.
    ''' </summary>
    Protected Overrides Sub OnFileDropStartAction(sender As Object, e As System.Windows.Forms.DragEventArgs)
        Dim appContext As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext
        If (appContext IsNot Nothing) AndAlso _
            (appContext.IsDetailsForm = True) AndAlso _
             FENSALIX_RecordAttachmentDataTable.HasAddPermission = True Then
            e.Effect = Windows.Forms.DragDropEffects.Link
        Else
            e.Effect = Windows.Forms.DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' The details-form check from the hover step is not repeated here; outside a details form,
    ''' FindDataRow yields Nothing and that is what each add receives.
    ''' </summary>
    Protected Overrides Sub OnFileDropCompleteAction(sender As Object, e As System.Windows.Forms.DragEventArgs)
        Dim arrFiles As String() = Nothing
        ' TryCast gives Nothing when the payload is not a string array, and the check below then
        ' makes the drop a no-op.
        arrFiles = TryCast(e.Data.GetData("FileDrop"), String())

        'arrFiles must be greater than 0 in length.
        If (arrFiles IsNot Nothing) AndAlso _
        (arrFiles.Length > 0) AndAlso _
        FENSALIX_RecordAttachmentDataTable.HasAddPermission = True Then

            e.Effect = Windows.Forms.DragDropEffects.Link

            ' The dialog's owner is the form containing the drop target, so it appears over the
            ' window the files were dropped on.
            If ShowConfirmAttachDraggedFilesMessage(Me.TargetControl.FindForm, Nothing, arrFiles) = True Then
                'add the attach record, throw a messagebox with the number of files not attached

                Dim BrokenRulesList As FENSALIXBrokenRulesList = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrokenRulesList)(Me)
                Dim intFailCount As Integer = 0

                ' Each file is tried on its own, so an exception becomes a strict-enforcement rule
                ' and the loop moves on to the next file.
                For Each FullFileName As String In arrFiles
                    Try
                        ' The counter rises only when the add left the rule count unchanged. For
                        ' three files where only the second returns rules, intFailCount ends at 2
                        ' and the caption reads "Could Not Attach 1 of 3 file(s)". A file that
                        ' threw does not change the counter.
                        Dim intBeforeCount As Integer = BrokenRulesList.Count
                        BrokenRulesList.AddRange(FENSALIXAttachmentLibrary.AddAttachmentFromLocalFile(Path.GetFileName(FullFileName), FullFileName, FindDataRow))
                        If intBeforeCount = BrokenRulesList.Count Then
                            intFailCount += 1
                        End If
                    Catch ex As Exception
                        BrokenRulesList.Add(ex.Message, EnforcementLevel.StrictEnforcement)
                    End Try
                Next

                If Not BrokenRulesList.IsAllValid Then
                    FENSALIXMessagePresentation.ShowMessage(BrokenRulesList.GetBrokenRulesText, _
                    String.Format("Could Not Attach {0} of {1} file(s)", arrFiles.Length - intFailCount, arrFiles.Length), _
                    Me.TargetControl.FindForm, Nothing, MessageIconType.ErrorMessage)
                End If

                ' The panel is reloaded when at least one file added no rules. Nothing happens if
                ' the main form is not a CCCbaseMainForm.
                If intFailCount > 0 Then
                    Dim objMainForm As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
                    If objMainForm IsNot Nothing Then
                        objMainForm.ReloadAttachmentPanel()
                    End If
                End If
            End If

        End If


    End Sub

#Region " ShowConfirmAttachDraggedFilesMessage "

    ''' <summary>
    ''' Picks one of three prompts. More than 6 files shows only the count, exactly 1 shows its full
    ''' path, and 2 to 6 shows a "- " line per full path. For example, 4 files give four lines
    ''' titled "Confirm Attach 4 files". An empty or null array returns False without asking.
    ''' </summary>
    Protected Overridable Function ShowConfirmAttachDraggedFilesMessage(ByVal CallingForm As Form, ByVal CallingControl As Control, ByVal ParamArray arrFilesToAttach() As String) As Boolean

        If arrFilesToAttach IsNot Nothing AndAlso arrFilesToAttach.Length > 0 Then

            If arrFilesToAttach.Length > 6 Then
                'Display general message.
                Return FENSALIXMessagePresentation.ShowAskQuestion(String.Format("Do you really want to attach the selected {0} files?", arrFilesToAttach.Length), String.Format("Confirm Attach {0} files", arrFilesToAttach.Length), CallingForm, CallingControl)

            ElseIf arrFilesToAttach.Length = 1 Then
                'Display filename.
                Dim strFileName As String = arrFilesToAttach(0)
                Return FENSALIXMessagePresentation.ShowAskQuestion(String.Format("Do you really want to attach the file, {0}?", strFileName), "Confirm Attach 1 file", CallingForm, CallingControl)

            Else
                'Display list of filenames.
                Dim Builder As New StringBuilder
                Builder.AppendLine("Do you really want to attach the following files?")
                Builder.AppendLine("")

                For Each FileName As String In arrFilesToAttach
                    Builder.Append("- ")
                    Builder.AppendLine(FileName)
                Next

                Return FENSALIXMessagePresentation.ShowAskQuestion(Builder.ToString, String.Format("Confirm Attach {0} files", arrFilesToAttach.Length), CallingForm, CallingControl)

            End If

        Else
            Return False
        End If

    End Function

#End Region

    ''' <summary>
    ''' The context object itself is cast to the details form. Nothing is returned unless it reports
    ''' a details form and really is a CCCbaseDetailsForm.
    ''' </summary>
    Protected Overridable Function FindDataRow() As FENSALIXDataRow
        Dim objApplicationContext As ICCCApplicationContext = FENSALIXApplicationContext.GetCurrentContext
        If (objApplicationContext IsNot Nothing) AndAlso _
         objApplicationContext.IsDetailsForm Then
            Dim objDetailsForm As CCCbaseDetailsForm = _
            TryCast(FENSALIXApplicationContext.GetCurrentContext, CCCbaseDetailsForm)
            If objDetailsForm IsNot Nothing Then
                Return objDetailsForm.DataRow
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

#End Region

End Class
