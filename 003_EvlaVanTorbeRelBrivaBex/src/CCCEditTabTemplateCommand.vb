' Opens the web layout editor for the template on the current data entry form, passing its
' TabTemplateID in the query string. The command enables only for users with the
' CCCCanEditDashboardTemplates Allow permission, and only when the form's row exists and is not
' newly added. If launching the URL throws, the user sees a message that points to the Template
' Edit Page URL system setting.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCEditTabTemplateCommand
  Inherits CCCbaseDataEntryFormCommand

  Public Sub New()
    SetProperties("Edit in Web...", "Edit the layout of the selected template in the web",
                  BrivaBexResourcesLibrary.Edit)
  End Sub

  Public Overrides Function GetIsEnabled() As Boolean
    Dim canEditTemplates As Boolean = CCCPermissionsLibrary.DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName(Nothing), _
      "CCCCanEditDashboardTemplates", "Allow", "Action", True)
    ' A row in the Added state has not been saved yet, so the web editor has no stored template to
    ' open.
    Return MyBase.GetIsEnabled AndAlso canEditTemplates AndAlso DataEntryForm IsNot Nothing AndAlso _
      DataEntryForm.DataRow IsNot Nothing AndAlso DataEntryForm.DataRow.RowState <> DataRowState.Added
  End Function

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    Dim templateRow As CCC_Dashboard_TabRow = TryCast(DataEntryForm.DataRow, CCC_Dashboard_TabRow)
    If templateRow IsNot Nothing Then
      Dim url As String = CCCFeatures.TabTemplateEditPageURL & "?TabTemplateID=" & templateRow.TabTemplateID.ToString()
      Try
        ' Any exception from launching the URL is caught, so a bad setting shows a strict
        ' validation message instead of failing the command.
        Process.Start(url)
      Catch ex As Exception
        CCCMessagePresentation.ShowValidationMessage(New CCCBrokenRulesList From {{"The URL to the template edit page is not valid." + vbNewLine + _
          "Please check the system setting Template Edit Page URL.", EnforcementLevel.StrictEnforcement}}, "View Dashboard Button",
          Nothing, Me.FindForm, ctl)
      End Try
    End If
  End Sub

End Class
