' Shows one audit trail row in a read-only details form, with a warning icon and a button that
' leads to a linked API audit record. OnLoad sets the images, and InitialiseFormForDataRowCore
' decides from the row whether the icon and the button are visible. The click handlers work out
' the same flags again from DataRow, so they depend on initialisation having bound the row first.
Option Strict On
Option Explicit On

Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXAuditListDetails
    Inherits CCCbaseDetailsForm(Of FENSALIX_AuditTrailRow, FENSALIXDataSet)

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        FENSALIXFormLibrary.SetFormIcon(Me, BrivaBexResourcesLibrary.InfoSmall)
        imgError.Image = BrivaBexResourcesLibrary.ExclamationSmall
        btnAPIAudit.Image = BrivaBexResourcesLibrary.InfoSmall
    End Sub

    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        ' Passes True for MakeFieldsReadOnly whatever the caller gave.
        MyBase.InitialiseFormForDataRowCore(Row, True)

        ' An update counts only when the change is not an insert, and a null value reads as False;
        ' for example, WasUpdated True with ChangeType Insert gives False.
        Dim blnUpdatedFromDB As Boolean = (DataRow.WasUpdated.GetValueOrDefault AndAlso DataRow.ChangeType.GetValueOrDefault <> AuditTrailChangeType.Insert)
        Dim blnMissingAuditRecords As Boolean = DataRow.MissingRecords.GetValueOrDefault
        imgError.Visible = blnUpdatedFromDB Or blnMissingAuditRecords

        btnAPIAudit.Visible = DataRow.AuditTrailAPILinkID.HasValue
    End Sub

    Private Sub imgError_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgError.Click
        Dim blnUpdatedFromDB As Boolean = (DataRow.WasUpdated.GetValueOrDefault AndAlso DataRow.ChangeType.GetValueOrDefault <> AuditTrailChangeType.Insert)
        Dim blnMissingAuditRecords As Boolean = DataRow.MissingRecords.GetValueOrDefault
        Dim strMessage As String = Nothing

        If blnUpdatedFromDB OrElse blnMissingAuditRecords Then
            If blnUpdatedFromDB Then
                strMessage = "This audit trail record was updated directly in the database (This was possibly unauthorised)"
            End If
            ' When both flags are set, this message replaces the earlier one, so only the
            ' missing-records text is shown.
            If blnMissingAuditRecords Then
                strMessage = "There appears to be missing audit trail records - Someone may have deleted individual audit trail records"
            End If
        End If

        ' Len of Nothing is 0, so no message appears when neither flag is set.
        If Len(strMessage) > 0 Then
            FENSALIXMessagePresentation.ShowMessage(strMessage, "Audit Trail Inconsistencies", Me, imgError, MessageIconType.ErrorMessage, MessageType.PersistantMessage)
        End If
    End Sub

    Private Sub btnAPIAudit_Click(sender As Object, e As EventArgs) Handles btnAPIAudit.Click
        If DataRow.AuditTrailAPILinkID.HasValue Then
            Dim objAPITable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AuditTrail_APIDataTable)(Me)
            Dim objDataView = FENSALIXDataViewDataSet.CreateDataViewDefault(objAPITable)
            ' The table is filtered to the row's link ID before loading, and only the first
            ' matching row is used.
            objDataView.Filters.SetColumnFilter(objAPITable.AuditTrailAPILinkIDColumn, DataRow.AuditTrailAPILinkID.Value)
            objAPITable.Load(objDataView)
            Dim objAPIrow = objAPITable.Select().FirstOrDefault
            If objAPIrow IsNot Nothing Then
                ' A null AuditTrailAPIID is passed as 0.
                FENSALIXFormOpener.OpenDetailsForm(FENSALIXObjectFactory.CreateObject(Of FENSALIXAuditTrailAPIDetailsForm)(Me), objAPIrow.AuditTrailAPIID.GetValueOrDefault, Me)

            End If
        End If
    End Sub
End Class
