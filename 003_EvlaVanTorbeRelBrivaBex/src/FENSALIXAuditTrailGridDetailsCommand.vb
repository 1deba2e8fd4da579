' Disables the grid while the details form from the base command is open, and re-enables it when
' that form raises FormClosed.
Imports System.Windows.Forms

Public Class FENSALIXAuditTrailGridDetailsCommand
    Inherits FENSALIXGridDetailsCommand

    Public Overrides Function GetDataEntryForm() As ICCCDataEntryForm
        Dim dataEntry As ICCCDataEntryForm = MyBase.GetDataEntryForm()

        Dim frm As Form = TryCast(dataEntry, Form)
        If frm IsNot Nothing Then
            ' Attach the FormClosed event handler
            RemoveHandler frm.FormClosed, AddressOf frmDetailsClosed

            AddHandler frm.FormClosed, AddressOf frmDetailsClosed
        End If

        ' Only a FENSALIXWinDataGrid is toggled; other grid types stay enabled.
        Dim gridControl As FENSALIXWinDataGrid = TryCast(Me.Grid, FENSALIXWinDataGrid)

        If gridControl IsNot Nothing Then gridControl.Enabled = False
        Return dataEntry

    End Function

    Private Sub frmDetailsClosed(sender As Object, e As FormClosedEventArgs)
        Dim frm As Form = TryCast(sender, Form)
        If frm IsNot Nothing Then
            ' Detach the FormClosed event handler
            RemoveHandler frm.FormClosed, AddressOf frmDetailsClosed
        End If

        Dim gridControl As FENSALIXWinDataGrid = TryCast(Me.Grid, FENSALIXWinDataGrid)


        If gridControl IsNot Nothing Then gridControl.Enabled = True ' Set the Enabled property to True when the form is closed.

    End Sub


End Class
