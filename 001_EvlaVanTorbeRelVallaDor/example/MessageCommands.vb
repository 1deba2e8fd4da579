Imports System.IO

''' <summary>
''' email: an ad hoc e-mail queued in the message store, then sent by the framework's SMTP sender
''' the way the e-mail service does it (the pending, due e-mails loaded and handed to the sender the
''' settings choose); sms: an ad hoc SMS queued in the message store.
''' </summary>
Public Module MessageCommands

    Public Function Email(ToAddress As String, Subject As String, Body As String, Attachment As String) As Integer
        LoadMessageStore()
        If Attachment IsNot Nothing Then Attachment = Path.GetFullPath(Attachment)
        Try
            FENSALIXBaseEmailClass.SendAdHocMail(ToAddress, Nothing, Nothing, Nothing, Subject, Body, Nothing, TextFormat.PlainTextFile, Attachment)
        Catch ex As FENSALIXDataValidationException
            Console.WriteLine("refused: " & ex.Message)
            Return 1
        End Try
        Console.WriteLine("queued e-mail to {0}: {1}{2}", ToAddress, Subject, If(Attachment Is Nothing, "", " (attached " & Path.GetFileName(Attachment) & ")"))

        Dim pending As CCC_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of CCC_EmailDataTable)()
        pending.TableAdapter.Load(pending, pending.GetPendingEmailsForServiceDataView())
        Dim sender As FENSALIXBaseEmailClass = FENSALIXBaseEmailClass.CreateEmailClassObject()
        Dim result As Integer = 0
        Try
            sender.SendMailMessage(pending)
        Catch ex As FENSALIXMessageSendingFailedException
            Console.WriteLine("sending failed: " & ex.Message)
            result = 1
        End Try
        For Each row As FENSALIX_EmailRow In pending
            Console.WriteLine("{0} to {1} '{2}' through {3}:{4}: {5}", row.EmailID, row.RecipientAddress, row.Subject,
                              FENSALIXConfigLibrary.GetValue("SMTPServer"), FENSALIXConfigLibrary.GetValue("SMTPServerPort"),
                              CType(row.EmailMessageStatusID.GetValueOrDefault(), EmailMessageStatus))
        Next
        Return result
    End Function

    Public Function Sms(Number As String, Text As String) As Integer
        LoadMessageStore()
        Try
            CCCSMSMessageWriter.SendAdHocSMS(Number, Text, Nothing)
        Catch ex As FENSALIXDataValidationException
            Console.WriteLine("refused: " & ex.Message)
            Return 1
        End Try
        Dim queue As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)()
        queue.TableAdapter.Load(queue, queue.GetPendingSMSForServiceDataView())
        For Each row As FENSALIX_SMSRow In queue
            Console.WriteLine("queued SMS {0} to {1}: {2} ({3})", row.SMSID, row.MobileNo, row.Message, CType(row.SMSStatusID.GetValueOrDefault(), SMSMessageStatus))
        Next
        Return 0
    End Function

    ''' <summary>The message store's connection, from the settings (Connection.CCCMessageStore.*).</summary>
    Private Sub LoadMessageStore()
        If FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo() Is Nothing Then
            FENSALIXDatabaseConnectInfoList.LoadDatabaseInfoFromConfig(FENSALIXDatabaseConnectInfoList.MessageStoreDatabaseConnectInfoName, False)
        End If
    End Sub

End Module
