' Sends each row of an email table through CCCGraphServiceLibrary.SendEmail, one call per row, and
' sends nothing for a null or empty table.
Option Strict On
Option Infer On

Public Class CCCEmailAzureAD
  Inherits CCCBaseEmailClass


  Public Overrides Sub SendMailMessage(tblEmails As CCC_EmailDataTable)
    If tblEmails IsNot Nothing AndAlso tblEmails.Rows.Count > 0 Then
      For Each emailRow As CCC_EmailRow In tblEmails.Rows
        CCCGraphServiceLibrary.SendEmail(emailRow)
      Next
    End If
  End Sub


End Class
