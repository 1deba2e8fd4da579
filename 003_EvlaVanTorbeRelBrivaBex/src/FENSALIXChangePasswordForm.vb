' Shows a modal dialog that changes one user's password and reports whether the dialog closed with
' OK. The shared ShowChangePasswordForm builds the form through the object factory, applies the
' standard look, calls InitialisePasswordForm, and only then shows it. InitialisePasswordForm lays
' out the panels and either loads the single matching user row itself, marking it for saving, or
' uses a row the caller supplied. The OK button runs StoreChangesIfValid, which validates the
' input and then sets the password on the row.
Imports EvlaVan.TorbeRel.VallaDor


Partial Public Class FENSALIXChangePasswordForm
    Inherits CCCbaseForm

    Public Shared Function ShowChangePasswordForm(ByVal CallingForm As System.Windows.Forms.Form, ByVal UserName As String, ByVal OptionalMessage As String, ByVal RequireOldPassword As Boolean) As Boolean
        ' Passing Nothing for the row makes the form load the user record itself and save the
        ' change to the database.
        Return ShowChangePasswordForm(CallingForm, UserName, OptionalMessage, RequireOldPassword, Nothing)
    End Function
    Public Shared Function ShowChangePasswordForm(ByVal CallingForm As System.Windows.Forms.Form, ByVal UserName As String, ByVal OptionalMessage As String, ByVal RequireOldPassword As Boolean, ByVal SystemUserDataRow As FENSALIX_SystemUserRow) As Boolean
        Dim mForm As FENSALIXChangePasswordForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXChangePasswordForm)(CallingForm)
        With mForm
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(mForm)

            .InitialisePasswordForm(UserName, OptionalMessage, RequireOldPassword, SystemUserDataRow)

            ' Swaps the two buttons' horizontal positions through a temporary. For example, OK at
            ' 100 and Cancel at 200 become OK at 200 and Cancel at 100.
            If (BrivaBexStandardAppearanceLibrary.UseNewStyleRHSForCommands) Then
                ' this is actually standard for LHS layout in .net but its 
                ' common for end users to want it this way round
                Dim tmpXPos As Integer = .btnOK.Left
                .btnOK.Left = .btnCancel.Left
                .btnCancel.Left = tmpXPos

            End If 'UseNewStyleRHSForCommands

            ' Any result other than OK returns False, including closing the window without
            ' pressing a button.
            If .ShowDialog(CallingForm) = System.Windows.Forms.DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        End With
    End Function

    Private DataRow As FENSALIX_SystemUserRow
    Private m_UserName As String
    Private m_blnRequireOldPassword As Boolean

    ''' <summary>
    ''' True only when InitialisePasswordForm loaded the row itself. A caller-supplied row is
    ''' changed in memory only, and saving it is left to the caller.
    ''' </summary>
    Private m_SaveData As Boolean

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)
        If (Not Me.DesignMode) Then
            ' ensure correct look and feel applied
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
            BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(Me)
        End If 'not design mode 
        ' m_UserName is already set here because the shared method runs InitialisePasswordForm
        ' before ShowDialog triggers the load.
        Me.Text = "Change Password [" & Me.m_UserName & "]"

    End Sub

    Protected Overridable Sub InitialisePasswordForm(ByVal UserName As String, ByVal OptionalMessage As String, ByVal RequireOldPassword As Boolean, ByVal SystemUserDataRow As FENSALIX_SystemUserRow)
        m_UserName = UserName
        m_blnRequireOldPassword = RequireOldPassword

        If (Not m_blnRequireOldPassword) Then
            pnlOldPassword.Visible = False
            ' Moves the new-password panel into the hidden panel's place so no gap is left.
            pnlNewPassword.Top = pnlOldPassword.Top
        End If 'm_blnRequireOldPassword

        ' The limits panel must be positioned before SetupPasswordLimits, because that routine
        ' sizes the window from this panel's position.
        pnlPasswordLimits.Top = pnlNewPassword.Bottom + 3
        Call SetupPasswordLimits()

        ' Len of Nothing is 0 in VB, so a null message also gets the default text.
        If (Len(OptionalMessage) > 0) Then
            lblMessage.Text = OptionalMessage
        Else
            lblMessage.Text = "Please enter a new password..."

        End If 'len(optional message)>0


        If (SystemUserDataRow Is Nothing) Then
            Dim mFENSALIX_SystemUserDataTable As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)(Me)
            ' Builds a view that reads the key, description and password-related columns for the
            ' rows whose user name equals m_UserName.
            Dim mDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(mFENSALIX_SystemUserDataTable)
            mDataView.Columns.AddPKColumns()
            mDataView.Columns.AddDescriptionColumns()

            mDataView.Columns.EnsureColumnsAreSelected(False, False, _
                     mFENSALIX_SystemUserDataTable.PasswordColumn, _
                     mFENSALIX_SystemUserDataTable.PasswordEncryptionFormatColumn, _
                     mFENSALIX_SystemUserDataTable.PasswordModifiedDateColumn, _
                     mFENSALIX_SystemUserDataTable.ForceChangePasswordColumn, _
                     mFENSALIX_SystemUserDataTable.FailedLoginAttemptsColumn, _
                     mFENSALIX_SystemUserDataTable.IsLockedOutColumn)
            mDataView.Filters.SetColumnFilter(mFENSALIX_SystemUserDataTable.UserNameColumn, m_UserName, FilterOperator.OperatorEquals)
            mFENSALIX_SystemUserDataTable.TableAdapter.Load(mFENSALIX_SystemUserDataTable, mDataView)
            ' Exactly one row must match. No match, or more than one, fails this check before any
            ' row is taken.
            FENSALIXCheck.CheckCondition(mFENSALIX_SystemUserDataTable.Count = 1, "Could not locate user record to be updated")

            ' get 1st row found 
            Me.DataRow = mFENSALIX_SystemUserDataTable.Item(0)
            m_SaveData = True
        Else
            Me.DataRow = SystemUserDataRow
            m_SaveData = False

        End If ' SystemUserDataRow is nothing

    End Sub
    Protected Friend Overridable Function StoreChangesIfValid() As FENSALIXBrokenRulesList
        Dim mBrokenRules As New FENSALIXBrokenRulesList()
        ' A blank entry in the current-password box is accepted only when the old password is not
        ' required.
        Dim mAllowBlankPasswords As Boolean = (Not m_blnRequireOldPassword)
        Dim mEnforcePasswordPolicy As Boolean = False

        mBrokenRules.AppendRules(FENSALIXAuthenticationLibrary.IsUserValidReasons(Me.DataRow, Me.txtPassword.Text, True, mAllowBlankPasswords, mEnforcePasswordPolicy))

        ' If that check passes, apart from warnings, the list is emptied so those warnings do not
        ' block the change. Real errors stay and stop the save below.
        If (mBrokenRules.IsAllValidAllowWarnings) Then
            mBrokenRules.Clear()
        End If 'IsAllValidAllowWarnings

        If (Me.txtNewPassword.Text <> Me.txtNewPasswordConfirm.Text) Then
            mBrokenRules.Add("The 'New Password' and 'Confirm New Password' fields must be the same")
        End If 'txtnewpassword = confirm password 
        ' The new password's policy rules are added after the confirmation check, so all problems
        ' are reported together.
        mBrokenRules.AppendRules(FENSALIXAuthenticationLibrary.ValidatePassword(Me.txtNewPassword.Text))

        If (mBrokenRules.IsAllValid) Then
            Try
                FENSALIX_SystemUserDataTable.UserRowSetPassword(Me.txtNewPassword.Text, DataRow, True)

                ' The row is saved only if this form loaded it and it still belongs to a table. An
                ' exception from setting or saving is returned as a warning-level rule.
                If (m_SaveData) And (Not DataRow.Table Is Nothing) Then
                    DataRow.Table.TableAdapter.Save(DataRow.Table)
                End If 'm_SaveData

            Catch ex As Exception
                ' update DB failed 
                mBrokenRules.Add(ex.Message, EnforcementLevel.WarningEnforcement)
            End Try
        End If 'mBrokenRules.IsAllValid
        Return mBrokenRules

    End Function

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Dim mBrokenRules As FENSALIXBrokenRulesList = StoreChangesIfValid()

        If (mBrokenRules.IsAllValid) Then
            Call FENSALIXMessagePresentation.ShowMessage("Successfully changed password", "Password Changed", Nothing, btnOK, MessageIconType.InfoMessage, MessageType.DialogMessage)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' On failure, the broken rules are shown and the form stays open for correction.
            Call FENSALIXMessagePresentation.ShowValidationMessage(mBrokenRules, "User Password", Nothing, Me.btnOK)
        End If 'If broken rules = 0 then

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtNewPassword_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNewPassword.TextChanged
        ' The meter is updated on every keystroke and also receives the user name.
        FensalixPasswordStrengthMeter1.Password = Me.txtNewPassword.Text
        FensalixPasswordStrengthMeter1.Username = m_UserName
    End Sub

    Private Sub SetupPasswordLimits()
        Dim mPasswordLimitString As String
        ' An empty policy description means there are no limits to display.
        mPasswordLimitString = FENSALIXAuthenticationLibrary.PasswordPolicy.ToString()

        If (Len(mPasswordLimitString) > 0) Then
            Me.lblPasswordLimits.Text = mPasswordLimitString
            ToolTip1.SetToolTip(lblPasswordLimits, lblPasswordLimits.Text)

            pnlPasswordLimits.Visible = True
            ' The height fits the limits panel plus the buttons. For example, a panel bottom of
            ' 150 and a button height of 23 give 150+3+23+3 = 179.
            Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, pnlPasswordLimits.Bottom + 3 + btnOK.Height + 3)
        Else
            pnlPasswordLimits.Visible = False
            ' The hidden panel's top becomes where the buttons start. For example, a top of 120
            ' and a button height of 23 give 146.
            Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, pnlPasswordLimits.Top + btnOK.Height + 3)
        End If 'If Len(mPasswordLimitString) > 0 Then

    End Sub

End Class
