' Grid command that prints or previews the selected document rows, or previews the locally
' generated copy of selected envelope rows. ExecuteCore sorts the selected rows with a comparer
' from the object factory and has FENSALIXDocumentLibrary.SaveDocumentsToFiles write them to
' files. It then prints or opens each file through FENSALIXShellLibrary. Business exceptions from
' either stage are collected in a broken-rules list rather than thrown, and are reported together
' in one message at the end. InitialiseCommand sets the mode flags; the constructor calls it for
' plain preview, and a caller can call it again to switch mode.
#Region " Imports "

Imports EvlaVan.TorbeRel.VallaDor

#End Region

Public Class FENSALIXPrintPreviewDocumentCommand
    Inherits CCCbaseGridCommand

#Region " Constructors "

    Public Sub New()
        MyBase.New()

        InitialiseCommand(False)

    End Sub

    ''' <summary>
    ''' IsPrintCommand takes precedence for the caption, so (True, True) shows "Print..." while
    ''' ExecuteCore still exports envelope rows, because that branch checks only m_blnIsEnvelopeDoc.
    ''' All three modes share Ctrl+Alt+P.
    ''' </summary>
    Public Sub InitialiseCommand(ByVal IsPrintCommand As Boolean, Optional ByVal IsEnvelopeDocument As Boolean = False)
        m_blnIsPrintCommand = IsPrintCommand
        m_blnIsEnvelopeDoc = IsEnvelopeDocument
        If m_blnIsPrintCommand Then
            SetProperties("Print...", "Print the selected Document Message(s)", BrivaBexResourcesLibrary.Print, Keys.Control + Keys.Alt + Keys.P)
        ElseIf m_blnIsEnvelopeDoc Then
            SetProperties("Preview...", "Preview the locally generated copy of the document before it was uploaded to the third party provider.", BrivaBexResourcesLibrary.PrintPreview, Keys.Control + Keys.Alt + Keys.P)
        Else
            SetProperties("Preview...", "Preview the selected Document Message(s)", BrivaBexResourcesLibrary.PrintPreview, Keys.Control + Keys.Alt + Keys.P)
        End If
    End Sub
#End Region

#Region " Methods "

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
        Dim objBrokenRulesList As New FENSALIXBrokenRulesList
        Dim astrExportedDocuments As String() = Nothing

        If m_blnIsEnvelopeDoc Then
            Dim listEnvelopes As New List(Of FENSALIX_EnvelopeRow)
            ' Each selected row is cast to an envelope row and sorted by the factory-created
            ' comparer, so files are exported and opened in that sorted order rather than in
            ' selection order.
            For Each objEnvelopeRow As FENSALIX_EnvelopeRow In Grid.SelectedRows.OrderBy(Of FENSALIX_EnvelopeRow)(Function(oRow As FENSALIXDataRow) DirectCast(oRow, FENSALIX_EnvelopeRow), FENSALIXObjectFactory.CreateObject(Of FENSALIXCompareEnvelopeDocumentRowStrings)(Me))
                listEnvelopes.Add(objEnvelopeRow)
            Next

            Try
                ' export the documents out to a file
                ' (moved the SaveDocumentsToFiles() call into FENSALIXDocumentLibrary, to share the same code with FENSALIXSendDocumentController)
                astrExportedDocuments = FENSALIXDocumentLibrary.SaveDocumentsToFiles(listEnvelopes)

            Catch objBusinessException As FENSALIXBusinessException
                ' The failure is recorded instead of thrown, so the grid still reloads and the
                ' message at the end reports it; any other exception is rethrown after the Finally
                ' block runs.
                objBrokenRulesList.Add(objBusinessException.Message, EnforcementLevel.StrictEnforcement)

            Catch
                Throw

            Finally
                ' Reloads whether or not the export succeeded, so any data changed while saving
                ' appears in the grid.
                Grid.ReloadListToShowChangedData()
            End Try
        Else

            Dim list As New List(Of FENSALIX_DocumentRow)
            ' Same ordering as the envelope branch, but for document rows with their own comparer.
            For Each objDocumentRow As FENSALIX_DocumentRow In Grid.SelectedRows.OrderBy(Of FENSALIX_DocumentRow)(Function(oRow As FENSALIXDataRow) DirectCast(oRow, FENSALIX_DocumentRow), FENSALIXObjectFactory.CreateObject(Of FENSALIXCompareDocumentRowStrings)(Me))
                list.Add(objDocumentRow)
            Next

            Try
                ' export the documents out to a file
                ' (moved the SaveDocumentsToFiles() call into FENSALIXDocumentLibrary, to share the same code with FENSALIXSendDocumentController)
                astrExportedDocuments = FENSALIXDocumentLibrary.SaveDocumentsToFiles(list)

            Catch objBusinessException As FENSALIXBusinessException
                objBrokenRulesList.Add(objBusinessException.Message, EnforcementLevel.StrictEnforcement)

            Catch
                Throw

            Finally
                Grid.ReloadListToShowChangedData()
            End Try

        End If

        ' provided documents were exported out successfully, open them in "Microsoft Office" so user can print them themselves
        If objBrokenRulesList.IsAllValid Then

            ' Reached only when no broken rule was recorded, which means SaveDocumentsToFiles
            ' returned and assigned astrExportedDocuments.
            For Each strDocumentPath As String In astrExportedDocuments

                Try

                    If m_blnIsPrintCommand Then
                        Try
                            FENSALIXShellLibrary.PrintFile(strDocumentPath)

                        Catch ex As Exception

                            ' 24.7.1 #20101 - Unable to Print should write FENSALIXManagementLog rows to provide tracking facility
                            If FENSALIXShellLibrary.ShowCannotPrintMessage(ex, ctl.FindForm, ctl) Then
                                ' Opens the file only when ShowCannotPrintMessage returns True,
                                ' letting the user print it manually.
                                FENSALIXShellLibrary.OpenFile(strDocumentPath)
                            End If
                        End Try

                    Else
                        FENSALIXShellLibrary.OpenFile(strDocumentPath)
                    End If

                Catch objBusinessException As FENSALIXBusinessException
                    ' A business failure on one file is recorded and the loop moves on to the next
                    ' file.
                    objBrokenRulesList.Add(objBusinessException.Message, EnforcementLevel.StrictEnforcement)

                Catch
                    Throw

                End Try

            Next

        End If

        ' show a message warning the user about any problems
        If Not objBrokenRulesList.IsAllValid Then
            ' The word is lowercased into the message, e.g. "cannot be previewed"; the caption is
            ' chosen separately below.
            Dim strType As String = "Printed"
            If Not m_blnIsPrintCommand Then strType = "Previewed"
            If m_blnIsPrintCommand Then
                FENSALIXMessagePresentation.ShowMessage(String.Format("One or more documents cannot be {0} due to the following reason(s):{1}{2}.", strType.ToLower(), vbCrLf, objBrokenRulesList.GetBrokenRulesText()), "Errors while Printing", ctl.FindForm(), ctl, MessageIconType.ErrorMessage)
            Else
                FENSALIXMessagePresentation.ShowMessage(String.Format("One or more documents cannot be {0} due to the following reason(s):{1}{2}.", strType.ToLower(), vbCrLf, objBrokenRulesList.GetBrokenRulesText()), "Errors while Previewing", ctl.FindForm(), ctl, MessageIconType.ErrorMessage)
            End If
        End If

    End Sub
#End Region

#Region " Fields "

    ''' <summary>
    ''' Both default to False, which is plain preview of document rows until InitialiseCommand sets
    ''' them.
    ''' </summary>
    Private m_blnIsPrintCommand As Boolean = False
    Private m_blnIsEnvelopeDoc As Boolean = False
#End Region
End Class
