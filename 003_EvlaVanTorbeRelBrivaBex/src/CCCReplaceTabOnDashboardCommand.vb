' Opens the CopyTo form modally to push the template on the current data entry form out to a group
' of users. The command enables only for users with the CCCDashboardTemplate_CopyTo Open Screen
' permission, and only for a saved row.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCReplaceTabOnDashboardCommand
  Inherits CCCbaseDataEntryFormCommand

  ''' <summary>
  ''' Protected Friend limits creation to subclasses and code in the same assembly.
  ''' </summary>
  Protected Friend Sub New()
    SetProperties("Copy To Users...", "Copy the selected template to a group of users",
                  BrivaBexResourcesLibrary.PushOutDashboard)
  End Sub

  Public Overrides Function GetIsEnabled() As Boolean
    Dim canCopyTemplates As Boolean = CCCPermissionsLibrary.DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName(Nothing), _
      "CCCDashboardTemplate_CopyTo", "Open", "Screen", True)
    Return MyBase.GetIsEnabled AndAlso canCopyTemplates AndAlso DataEntryForm IsNot Nothing AndAlso _
      DataEntryForm.DataRow IsNot Nothing AndAlso DataEntryForm.DataRow.RowState <> DataRowState.Added
  End Function

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    ' TryCast yields Nothing for a row of another type, and in that case the command silently does
    ' nothing.
    Dim templateRow As CCC_Dashboard_TabRow = TryCast(DataEntryForm.DataRow, CCC_Dashboard_TabRow)
    If templateRow IsNot Nothing Then
      Dim frm As New CCCDashboardTemplate_CopyTo(templateRow)
      CCCFormOpener.OpenFormModal(frm, FindForm)
    End If
  End Sub


End Class
