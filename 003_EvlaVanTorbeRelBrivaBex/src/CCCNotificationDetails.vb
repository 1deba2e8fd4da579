' Shows the details of one notification row, and the form that opened it decides whether the row
' can be edited and whether it is marked read. An existing row is forced read-only unless it was
' opened from CCCMessageSender, and opening it from CCCNotifications marks it read. The recipient
' is SystemUserID, where Nothing means everyone; the radio buttons and user combo show that value,
' and the save writes it back. A private message stays masked until the show button is clicked,
' which is also when it is marked read. Saving goes through a web API call instead of the base
' save when the data set is not set to merge changes.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms

Public Class CCCNotificationDetails
    Inherits CCCbaseDetailsForm(Of CCC_NotificationRow, CCCDataSet)

    Public Overrides Sub InitialiseFormForDataRow(Row As CCC_NotificationRow, MakeFieldsReadOnly As Boolean)
        ' A newly added row stays editable whatever form opened it.
        If Not ShouldAllowEdit AndAlso Row.RowState <> DataRowState.Added Then
            MakeFieldsReadOnly = True
        End If

        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        grpNotificationFor.Enabled = Not MakeFieldsReadOnly
        ' The combo is usable only when a specific user is set; a Nothing SystemUserID selects
        ' rdbEveryone instead.
        cboUsers.Enabled = Not MakeFieldsReadOnly AndAlso Row.SystemUserID IsNot Nothing
        rdbUser.Checked = (Row.SystemUserID IsNot Nothing)
        rdbEveryone.Checked = Row.SystemUserID Is Nothing
        cboUsers.SelectedValue = Row.SystemUserID

        ' A null IsPrivate counts as not private, so the text is shown and no show button appears.
        txtMessageToSend.HideTextWithPasswordChars = Row.IsPrivate.GetValueOrDefault
        btnShow.Visible = txtMessageToSend.HideTextWithPasswordChars

        If ShouldMarkAsRead Then
            'Mark as read
            If Not Row.IsPrivate.GetValueOrDefault Then
                'Don't mark as read if private. That change will be made when we click show button.
                Row.Table.MarkNotificationAsRead(Row)
            End If
        End If
        SetupTitleField()
    End Sub

    Private ReadOnly Property ShouldAllowEdit As Boolean
        Get
            Return TypeOf Me.CallingForm Is CCCMessageSender
        End Get
    End Property

    Private ReadOnly Property ShouldMarkAsRead As Boolean
        Get
            Return TypeOf Me.CallingForm Is CCCNotifications
        End Get
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Set image on show button
        btnShow.Image = BrivaBexResourcesLibrary.Eye
        LinkCccField.CustomFindButtonImage = BrivaBexResourcesLibrary.Navigate
    End Sub

    Private Sub CCCNotificationDetails_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        SetupLookups()
    End Sub

    Private Sub SetupLookups()
        ' The lookup lists only users whose IsLockedOut column is False.
        Dim TableToLookupAgainst As CCC_SystemUserDataTable = CCCObjectFactory.CreateObject(Of CCC_SystemUserDataTable)()

        Dim Dvds As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(TableToLookupAgainst)
        Dvds.Filters.SetColumnFilter(TableToLookupAgainst.IsLockedOutColumn, False)

        Dim l As New CCCLookup(TableToLookupAgainst, Dvds)
        cboUsers.Lookup = l
    End Sub

    Protected Overrides Sub SaveDataSetChanges(IgnoreDataConflicts As Boolean)
        ' Everyone clears SystemUserID; otherwise the combo's selected value is converted to a
        ' nullable Guid.
        If rdbEveryone.Checked Then
            DataRow.SystemUserID = Nothing
        Else
            DataRow.SystemUserID = CCCDataTypeConverter.TryConvert(Of Guid?)(cboUsers.SelectedValue)
        End If

        ' When changes are not merged to the original data set, the row is sent through the web
        ' API call with an empty second argument, and the base save is skipped.
        If Not DataSet.ShouldMergeChangesToOriginalDataSet Then
            Call CCCWebAPICallLibrary.NotificationMessage(DataRow, "")
        Else
            MyBase.SaveDataSetChanges(IgnoreDataConflicts)
        End If
    End Sub

    Private Sub btnDisplayMessage_Click(sender As Object, e As System.EventArgs) Handles btnDisplayMessage.Click
        ' Convert.ToString turns Nothing into an empty string, so a missing message opens nothing.
        If Len(Convert.ToString(txtMessageToSend.Value)) > 0 Then
            CCCNotifications.ShowNotificationMessageOpenForm(DataRow)
        End If
    End Sub

    ''' <summary>
    ''' Both radios share this handler, so the combo follows rdbUser whichever one is toggled.
    ''' </summary>
    Private Sub rdbUser_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdbEveryone.CheckedChanged, rdbUser.CheckedChanged
        cboUsers.Enabled = rdbUser.Checked
    End Sub

    Protected Friend Overrides Function ValidateForm() As CCCBrokenRulesList
        Dim BrokenRules As New CCCBrokenRulesList
        ' The base validation runs only when this rule passes, so its broken rules never appear
        ' together with this one.
        If rdbUser.Checked AndAlso (cboUsers.SelectedValue Is Nothing) Then
            BrokenRules.Add("System User Can Not Be Blank.")
        End If
        If BrokenRules.IsAllValid Then
            Return MyBase.ValidateForm
        Else
            Return BrokenRules
        End If
    End Function

    Protected Sub SetupTitleField()
        ' Title becomes required only when IsPrivate is True; null or False leaves it optional.
        TitleCccField.IsRequiredFieldOverride = CCCDataTypeConverter.Convert(Of Boolean?)(IsPrivateCccField.Value).GetValueOrDefault
    End Sub

    Private Sub IsPrivateCccField_ValueChanged(sender As Object, e As System.EventArgs) Handles IsPrivateCccField.ValueChanged
        SetupTitleField()
    End Sub

    Private Sub btnShow_Click(sender As Object, e As System.EventArgs) Handles btnShow.Click
        ' Marking read here covers private rows, which were skipped while the form was being
        ' initialised.
        txtMessageToSend.HideTextWithPasswordChars = False
        btnShow.Visible = False
        If ShouldMarkAsRead Then
            'Mark as read
            DataRow.Table.MarkNotificationAsRead(DataRow)
        End If
    End Sub

    Private Sub LinkCccField_FindButtonClicked(sender As Object, e As System.EventArgs) Handles LinkCccField.FindButtonClicked
        ' An empty link does nothing; otherwise the table converts the value to a web link before
        ' it is opened.
        If Len(LinkCccField.Value) > 0 Then
            Dim foo As String = DataRow.Table.EnsureIsWebSiteLink(TryCast(LinkCccField.Value, String))
            OpenURL(foo)
        End If
    End Sub

    ''' <summary>
    ''' A derived form can override this to change how the link is opened.
    ''' </summary>
    Protected Overridable Sub OpenURL(strUrl As String)
        Call BrivaBex.FENSALIXShellLibrary.OpenFile(strUrl)
    End Sub

End Class
