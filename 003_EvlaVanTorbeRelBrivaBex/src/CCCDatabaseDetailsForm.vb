' A Windows form for editing one database connection row: it loads the row, tests the typed
' connection details and keeps a flag recording whether the last test passed. Loading ticks the
' default-login box when both login and password are blank, locks developer-only fields outside
' development, and adds the logical name to the caption. The change handlers clear that flag,
' reset the status label and call SetupControls, which decides whether the login fields are
' editable and required. ValidateForm runs the base rules, then the connection test when needed, a
' duplicate-name check for new rows and a password length limit.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCDatabaseDetailsForm

    Private Property WasEnabled As Boolean

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As CCC_DatabaseRow, ByVal MakeFieldsReadOnly As Boolean)

        ' Len returns 0 for Nothing, so a null login and password count as blank and tick the
        ' default-login box.
        If Len(Row.LoginName) = 0 AndAlso Len(Row.Password) = 0 Then
            chkUseCompassDefaultLogin.Checked = True
        Else
            chkUseCompassDefaultLogin.Checked = False
        End If

        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
        ' GetValueOrDefault turns a null IsEnabled into False.
        WasEnabled = Row.IsEnabled.GetValueOrDefault()

        lblTestStatus.ForeColor = Color.DarkOrange
        lblTestStatus.Text = ""
        ' Every load clears the test result, so a reopened row must pass a fresh test before
        ' ValidateForm can skip it.
        HasBeenSuccessfullyTested = False

        ' A null IsFixed counts as False here. A fixed row keeps the database name editable; any
        ' other row can edit it only as a new record.
        If DataRow.IsFixed Then
            fldDatabaseName.IsReadOnlyOverride = False
        Else
            fldDatabaseName.IsReadOnlyOverride = (FormDataMode <> FormDataMode.NewRecord)
        End If

        'We only allow IsFixed to be set if we are in devel
        IsFixedCccField.IsReadOnlyOverride = Not CCCEnvironmentLibrary.IsDevelopmentEnvironment()
        ' These fields follow the same development-only rule as IsFixed.
        SupportsTasksCccField.IsReadOnlyOverride = Not CCCEnvironmentLibrary.IsDevelopmentEnvironment()
        SupportsReportsCccField.IsReadOnlyOverride = Not CCCEnvironmentLibrary.IsDevelopmentEnvironment()
        fldMinVersion_Major.IsReadOnlyOverride = Not CCCEnvironmentLibrary.IsDevelopmentEnvironment()
        fldMinVersion_Minor.IsReadOnlyOverride = Not CCCEnvironmentLibrary.IsDevelopmentEnvironment()
        fldMinVersion_Revision.IsReadOnlyOverride = Not CCCEnvironmentLibrary.IsDevelopmentEnvironment()


        ' The minimum-version fields appear only for fixed rows, and a null IsFixed hides them.
        fldMinVersion_Major.Visible = DataRow.IsFixed.GetValueOrDefault()
        fldMinVersion_Minor.Visible = DataRow.IsFixed.GetValueOrDefault()
        fldMinVersion_Revision.Visible = DataRow.IsFixed.GetValueOrDefault()


        'If we are developing, we make it clear that these fields are only for developers
        If CCCEnvironmentLibrary.IsDevelopmentEnvironment() Then
            ' vbCrLf puts "(devel only)" on a second caption line.
            IsFixedCccField.CaptionOverride = "Is Fixed" & vbCrLf & "(devel only)"
            SupportsTasksCccField.CaptionOverride = "Supports Tasks" & vbCrLf & "(devel only)"
            SupportsReportsCccField.CaptionOverride = "Supports Reports" & vbCrLf & "(devel only)"
            fldMinVersion_Major.CaptionOverride = "Minimum Required Version" & vbCrLf & "(devel only)"
        End If

        ' The logical name is added only for existing rows whose name is not empty, so a new
        ' record keeps the plain caption.
        If (FormDataMode <> FormDataMode.NewRecord) AndAlso Len(DataRow.LogicalDatabaseName) > 0 Then Text = GetScreenCaption() & " (" & Row.LogicalDatabaseName & ")"
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The base validation runs first, and the connection is tried only if it passes. The connect
    ''' info is built from the current field values, not from DataRow, and a nonzero login-group
    ''' value is passed as its Boolean argument.
    ''' </summary>
    Private Function TestConnection() As CCCBrokenRulesList
        Dim BrokenRulesList As CCCBrokenRulesList = MyBase.ValidateForm()


        If BrokenRulesList.IsAllValid Then
            Try
                Dim DatabaseConnectInfo As New CCCDatabaseConnectInfo(fldDatabaseName.Value, fldServerName.Value, fldDatabaseName.Value, grpLoginDetails.BindableValue.Value <> 0, fldLoginName.Value, fldPassword.Value, IsEnabledCccField.Value)


                Cursor = Cursors.WaitCursor
                ' If the connection check throws, Number stays Nothing. Otherwise it takes the
                ' password version from the connect info before the minimum-version check, which
                ' receives both the info and the row.
                DataRow.Number = Nothing
                lblTestStatus.ForeColor = Color.DarkOrange
                lblTestStatus.Text = "Please be patient, testing connection..."
                ' Refresh repaints the label now, so the waiting message shows while the
                ' connection check blocks the UI thread.
                lblTestStatus.Refresh()

                BrokenRulesList.AppendRules(CCCDatabaseConnectionLibrary.CheckDBConnectionInfo(DatabaseConnectInfo))
                DataRow.Number = DatabaseConnectInfo.CompassPasswordVersion
                BrokenRulesList.AppendRules(CCCVersionLibrary.ValidateDBConnectionInfoMinVersion(DatabaseConnectInfo, DataRow))

            Catch e As Exception
                HasBeenSuccessfullyTested = False
                lblTestStatus.ForeColor = Color.Red
                lblTestStatus.Text = "Error"
                ' The error goes to the caller after the form is marked untested, and the Finally
                ' block restores the cursor in both cases.
                Throw
            Finally

                Cursor = Cursors.Default

            End Try
        End If

        ' If the base rules failed, no connection was tried, and the label still shows "Connection
        ' Invalid".
        If BrokenRulesList.IsAllValid Then
            HasBeenSuccessfullyTested = True
            lblTestStatus.ForeColor = Color.Green
            lblTestStatus.Text = "Connection OK"
        Else
            HasBeenSuccessfullyTested = False
            lblTestStatus.ForeColor = Color.Red
            lblTestStatus.Text = "Connection Invalid"
        End If
        Return BrokenRulesList
    End Function

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        Dim BrokenRulesList As CCCBrokenRulesList = TestConnection()
        If BrokenRulesList.IsAllValid Then
            CCCMessagePresentation.ShowMessage("Database connection was successfully established using the specified details", "Connection Success", Me, btnTest, MessageIconType.InfoMessage)
        Else
            CCCMessagePresentation.ShowValidationMessage(BrokenRulesList, "Database Settings for Testing", Me, btnTest)
        End If
    End Sub

    Public Overrides Sub SetupControls()
        MyBase.SetupControls()

        ' The login and password can be edited only under SQL login with the default login
        ' unticked; every other case makes them read-only and optional.
        Dim EnableUserDetails As Boolean = optSQLLogin.Checked And Not chkUseCompassDefaultLogin.Checked

        chkUseCompassDefaultLogin.Enabled = optSQLLogin.Checked

        fldLoginName.IsReadOnlyOverride = Not EnableUserDetails
        fldPassword.IsReadOnlyOverride = Not EnableUserDetails

        fldLoginName.IsRequiredFieldOverride = EnableUserDetails
        fldPassword.IsRequiredFieldOverride = EnableUserDetails
    End Sub


    Private Sub IsFixedCccField_ValueChanged(sender As Object, e As EventArgs) Handles IsFixedCccField.ValueChanged
        ' This uses the same visibility rule as loading.
        fldMinVersion_Major.Visible = DataRow.IsFixed.GetValueOrDefault()
        fldMinVersion_Minor.Visible = DataRow.IsFixed.GetValueOrDefault()
        fldMinVersion_Revision.Visible = DataRow.IsFixed.GetValueOrDefault()
    End Sub

    Private Sub chkUseCompassDefaultLogin_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseCompassDefaultLogin.CheckedChanged
        ' The guard ignores changes made while loading or before the form exists, so setup code
        ' does not count as a user edit.
        If Not IsInitialisingFormForDataRow AndAlso Created Then
            If chkUseCompassDefaultLogin.Checked Then
                ' Choosing the default login clears any typed credentials, so blank values match
                ' the rule used at load.
                fldPassword.Value = Nothing
                fldLoginName.Value = Nothing
            End If

            lblTestStatus.ForeColor = Color.DarkOrange
            lblTestStatus.Text = "Connection untested"
            HasBeenSuccessfullyTested = False
            ' After this flag is set, a later change of login type shows "Connection untested"
            ' instead of a blank label.
            HasUserEditedData = True
            SetupControls()
        End If
    End Sub

    Private Sub grpLoginDetails_BindableValueChanged(sender As Object, e As EventArgs) Handles grpLoginDetails.BindableValueChanged
        If Not IsInitialisingFormForDataRow AndAlso Created Then
            'This is done to make sure the user doesn't see them and then change them to another person's values
            If Not optSQLLogin.Checked Then
                fldPassword.Value = Nothing
                fldLoginName.Value = Nothing
            End If

            lblTestStatus.ForeColor = Color.DarkOrange
            ' The label stays blank until the user has edited something, but the test flag is
            ' always cleared.
            If HasUserEditedData Then
                lblTestStatus.Text = "Connection untested"
            Else
                lblTestStatus.Text = ""
            End If
            HasBeenSuccessfullyTested = False
            SetupControls()
        End If
    End Sub

    Private Sub ConnectionFields_Changed(sender As Object, e As EventArgs) Handles fldDatabaseName.ValueChanged, fldServerName.ValueChanged, _
        fldLoginName.ValueChanged, fldPassword.ValueChanged
        If Not IsInitialisingFormForDataRow AndAlso Created Then
            Dim Field As CCCField = TryCast(sender, CCCField)
            If Field IsNot Nothing Then
                ' Only values the user types clear the test result. Values set by code, such as
                ' the clearing above, leave it as it is.
                If Field.IsUserEnteringValue Then
                    lblTestStatus.ForeColor = Color.DarkOrange
                    lblTestStatus.Text = "Connection untested"
                    HasBeenSuccessfullyTested = False
                End If


            End If
        End If

    End Sub

    Private Property HasBeenSuccessfullyTested As Boolean

    Protected Friend Overrides Function ValidateForm() As CCCBrokenRulesList
        Dim BrokenRulesList As CCCBrokenRulesList = MyBase.ValidateForm()

        If BrokenRulesList.IsAllValid Then
            'Test the details entered manually (unless this is a server detached database)
            If DataRow.IsEnabled.GetValueOrDefault() AndAlso DataRow.RowState <> DataRowState.Unchanged AndAlso Not HasBeenSuccessfullyTested Then
                BrokenRulesList.AddRange(TestConnection())
            End If

            'Check that no other database is using the specified LOGICAL name. These cannot repeat either.
            If FormDataMode = FormDataMode.NewRecord Then
                ' A new name is compared, ignoring case, with both the physical and logical names
                ' of each known database; for example, "sales" matches "SALES". Only the first
                ' match adds a rule.
                For Each DatabaseConnectInfo As CCCDatabaseConnectInfo In CCCDatabaseConnectInfoList.GetDatabaseConnectInfos(True, True)
                    If String.Equals(DatabaseConnectInfo.PhysicalDatabaseName, DataRow.DatabaseName, StringComparison.OrdinalIgnoreCase) OrElse _
                            String.Equals(DatabaseConnectInfo.LogicalDatabaseName, DataRow.DatabaseName, StringComparison.OrdinalIgnoreCase) Then
                        BrokenRulesList.Add("The database with the name '" & DataRow.DatabaseName & "' is already present in the system (either as a system database or user database)")
                        Exit For
                    End If
                Next
            End If

            ' This reads DataRow.Password, not the field, and Len counts Nothing as 0. A
            ' 129-character password adds a strict-enforcement rule.
            If Len(DataRow.Password) > 128 Then
                BrokenRulesList.Add("The password cannot be longer than 128 characters", EnforcementLevel.StrictEnforcement)
            End If
        End If

        Return BrokenRulesList
    End Function

End Class
