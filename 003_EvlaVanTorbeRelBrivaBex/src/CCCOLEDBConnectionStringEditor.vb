' A user control for editing OLE DB connection settings, where the object in the selected
' drop-down row is the live model being edited. SetParameters or SetParametersFromConnectionType
' pick a row and write values into that row's object and the input fields. Leave and
' CheckedChanged handlers copy edits back into the object and refresh the shown connection string.
' SetControls recomputes which fields are editable, cleared or bold after almost every change. The
' object's full ConnectionString is kept in m_strUnmaskedConStr, while the text box shows
' DisplayConnectionString, and ValuesUpdated tells the host that something changed.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCOLEDBConnectionStringEditor

#Region " Events "
    ''' <summary>
    ''' Raised when the type changes, when either check box changes, and on every text change in
    ''' five of the text boxes; the file name format box is not one of them.
    ''' </summary>
    Public Event ValuesUpdated(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised only through OnConnectionTypeValueChanged; the control handles its own event below to
    ''' select the matching drop-down row.
    ''' </summary>
    Public Event ConnectionTypeValueUpdated(ByVal e As CCCOLEDBConnectionTypeChangesArgs)

    Protected Overridable Sub OnValuesUpdated(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ValuesUpdated(sender, e)
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Keeps the selected object's full ConnectionString, which can differ from the
    ''' DisplayConnectionString shown in txtConnectionString; cboConnectionType_ValueChanged uses it
    ''' to put the full string back into manually editable types.
    ''' </summary>
    Private m_strUnmaskedConStr As String = ""
    ''' <summary>
    ''' An auto-property, so setting it does not call SetControls; it only takes effect at the next
    ''' SetControls, where it forces the drop-down read-only whatever IsReadOnly says.
    ''' </summary>
    Public Property ConnectionTypeReadonlyOverride As Boolean = False
    Private m_blnAllowFileIncludesRowHeaderOption As Boolean = True
    <System.ComponentModel.DefaultValue(True)>
    Public Property AllowFileIncludesRowHeaderOption() As Boolean
        Get
            Return m_blnAllowFileIncludesRowHeaderOption
        End Get
        Set(value As Boolean)
            ' Re-running SetControls lets the row-header check box's enabled state follow this
            ' setting at once.
            m_blnAllowFileIncludesRowHeaderOption = value
            SetControls()
        End Set
    End Property
#End Region

#Region " Constructors "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadConnectionTypeCombo()
        ' Starts the control with the row whose type matches the factory's result for key
        ' "Custom", or the first row if none matches, and with every field blank.
        ClearParameters()
        ' Sets the field directly because the IsReadOnly setter only refreshes when the value
        ' changes.
        m_blnIsReadOnly = False
        SetControls()

    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' The order of these four rows fixes indices 0 to 3, which ConnectionTypeValueChangedHandler
    ''' relies on. Each row holds its own instance, and that instance is the object the control
    ''' edits while the row is selected.
    ''' </summary>
    Private Sub LoadConnectionTypeCombo()
        cboConnectionType.DropDownList.ClearItems()
        cboConnectionType.DropDownList.AddItem(FENSALIXObjectFactory.CreateObject(Of CCCOLEDBSQLServerConnectionType)())
        cboConnectionType.DropDownList.AddItem(FENSALIXObjectFactory.CreateObject(Of CCCOLEDBAccessConnectionType)())
        cboConnectionType.DropDownList.AddItem(FENSALIXObjectFactory.CreateObject(Of CCCOLEDBExcelConnectionType)())
        cboConnectionType.DropDownList.AddItem(FENSALIXObjectFactory.CreateObject(Of CCCOLEDBCustomConnectionType)())
    End Sub

    ''' <summary>
    ''' Only reads the given object's values. SetParameters then writes them into the drop-down
    ''' row's own instance, so the control does not keep the object passed in.
    ''' </summary>
    Public Sub SetParametersFromConnectionType(ByVal ConnectionType As CCCOLEDBBaseConnectionType)
        'Sets the parameters of the OLEDBBaseConnectionType into the control
        FENSALIXCheck.CheckNotNothing(ConnectionType, "ConnectionType")
        SetParameters(ConnectionType.ConnectionTypeKey, _
                      ConnectionType.ConnectionString, _
                      ConnectionType.DataSource, _
                      ConnectionType.DataSourceFileNameMask, _
                      ConnectionType.DatabaseName, _
                      ConnectionType.UseTrustedConnection, _
                      ConnectionType.Username, _
                      ConnectionType.Password, _
                      ConnectionType.FileContainsRowHeader)
    End Sub

    ''' <summary>
    ''' The factory's object is used only to find a row by runtime type. For example, key "Custom"
    ''' gives a custom type, the loop matches row 3, and the values below go into row 3's instance,
    ''' not into the factory's object.
    ''' </summary>
    Public Sub SetParameters(ByVal strConnectionTypeKey As String, ByVal strConnectionString As String, ByVal strDataSource As String, ByVal strDataSourceFileNameMask As String, ByVal strDatabaseName As String, ByVal blnUseTrustedAuthentication As Boolean, ByVal strUsername As String, ByVal strPassword As String, ByVal blnFileContainsRowHeader As Boolean)
        Dim ConnectionType As CCCOLEDBBaseConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(strConnectionTypeKey)
        TrySelectConnectionType(ConnectionType)
        ' Read again because TrySelectConnectionType leaves the index at -1 when no row has the
        ' same runtime type.
        ConnectionType = SelectedConnectionType
        ' No match means the caller's values are dropped: the first row is selected and its object
        ' is reset to blanks.
        If ConnectionType Is Nothing Then
            If cboConnectionType.DropDownList.RowCount > 0 Then
                cboConnectionType.SelectedIndex = 0
            End If
            ConnectionType = SelectedConnectionType
            If ConnectionType IsNot Nothing Then
                ConnectionType.ConnectionString = ""
                ConnectionType.DataSource = ""
                ConnectionType.DataSourceFileNameMask = ""
                ConnectionType.DatabaseName = ""
                ConnectionType.UseTrustedConnection = False
                ConnectionType.Username = ""
                ConnectionType.Password = ""
                ConnectionType.FileContainsRowHeader = False
            End If
        Else
            ConnectionType.ConnectionString = strConnectionString
            ConnectionType.DataSource = strDataSource
            ConnectionType.DataSourceFileNameMask = strDataSourceFileNameMask
            ConnectionType.DatabaseName = strDatabaseName
            ConnectionType.UseTrustedConnection = blnUseTrustedAuthentication
            ConnectionType.Username = strUsername
            ConnectionType.Password = strPassword
            ConnectionType.FileContainsRowHeader = blnFileContainsRowHeader
        End If
        ' The input fields are filled from the object after it was updated, and the full string is
        ' kept apart from the shown one.
        If ConnectionType IsNot Nothing Then
            txtDataSource.Text = ConnectionType.DataSource
            txtFileNameFormat.Text = ConnectionType.DataSourceFileNameMask
            txtDatabaseName.Text = ConnectionType.DatabaseName
            chkUseTrustedAuthentication.Checked = ConnectionType.UseTrustedConnection
            txtUsername.Text = ConnectionType.Username
            txtPassword.Text = ConnectionType.Password
            chkIncludesRowHeader.Checked = ConnectionType.FileContainsRowHeader
            m_strUnmaskedConStr = ConnectionType.ConnectionString
            txtConnectionString.Text = ConnectionType.DisplayConnectionString
        End If
        ' SetControls may then clear fields that do not apply to the type, or the user name and
        ' password while trusted authentication is checked. Those fields are cleared only in the
        ' UI here, not in the object.
        SetControls()
    End Sub

    ''' <summary>
    ''' Len of Nothing is 0, so both Nothing and "" fall back to the "Custom" key.
    ''' </summary>
    Public Sub ClearParameters(ByVal strConnectionTypeKey As String)
        'Clears all the parameters and sets the OLEDBBaseConnection Type parameter to default
        If Len(strConnectionTypeKey) = 0 Then
            SetParameters("Custom", "", "", "", "", False, "", "", False)
        Else
            SetParameters(strConnectionTypeKey, "", "", "", "", False, "", "", False)
        End If
    End Sub

    Public Sub ClearParameters()
        ClearParameters(Nothing)
    End Sub

    ''' <summary>
    ''' The index is reset to -1 first, so a failed search leaves nothing selected instead of the
    ''' previous row.
    ''' </summary>
    Private Sub TrySelectConnectionType(ByVal ConnectionType As CCCOLEDBBaseConnectionType)
        'Tries to find a match for the list of connection types and select it
        cboConnectionType.SelectedIndex = -1
        'If there is no connection type then select the first one in the list
        If ConnectionType Is Nothing Then
            If cboConnectionType.DropDownList.RowCount > 0 Then
                cboConnectionType.SelectedIndex = 0
            End If
        Else
            For Each row As Janus.Windows.GridEX.GridEXRow In cboConnectionType.DropDownList.GetRows
                ' Column 0 holds the connection type object, and rows holding anything else are
                ' skipped. The match uses the exact runtime type, so a subclass does not match its
                ' base type.
                Dim CurrentConnectionType As CCCOLEDBBaseConnectionType = TryCast(row.Cells(0).Value, CCCOLEDBBaseConnectionType)
                If CurrentConnectionType IsNot Nothing Then
                    If CurrentConnectionType.GetType().Equals(ConnectionType.GetType()) Then
                        cboConnectionType.SelectedIndex = row.RowIndex
                        Return
                    End If
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' When True, SetControls never bolds the data source or database labels, even for required
    ''' fields.
    ''' </summary>
    Private m_blnShowRequiredFieldsAsOptional As Boolean = False
    Public Property ShowRequiredFieldsAsOptional() As Boolean
        Get
            Return m_blnShowRequiredFieldsAsOptional
        End Get
        Set(ByVal value As Boolean)
            m_blnShowRequiredFieldsAsOptional = value
            SetControls()
        End Set
    End Property

    ''' <summary>
    ''' Even when True, the file name format box stays read-only unless the type's data source is a
    ''' file and the control is not read-only.
    ''' </summary>
    Private m_blnAllowEditFileNameFormat As Boolean = False
    Public Property AllowEditFileNameFormat() As Boolean
        Get
            Return m_blnAllowEditFileNameFormat
        End Get
        Set(ByVal value As Boolean)
            m_blnAllowEditFileNameFormat = value
            SetControls()
        End Set
    End Property

    Private m_blnIsReadOnly As Boolean = False
    Public Property IsReadOnly() As Boolean
        Get
            Return m_blnIsReadOnly
        End Get
        Set(ByVal value As Boolean)
            ' Refreshes only on a real change, which is why the constructor sets the field
            ' directly and calls SetControls itself.
            If m_blnIsReadOnly <> value Then
                m_blnIsReadOnly = value
                SetControls()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The order matters here: the trusted authentication box may be unchecked first, and the user
    ''' name and password checks below then read its new state. Clearing the row-header box also
    ''' raises its CheckedChanged handler, which writes False into the object.
    ''' </summary>
    Private Sub SetControls()
        'Set the controls based on the selected type
        cboConnectionType.Enabled = True
        cboConnectionType.ReadOnly = ConnectionTypeReadonlyOverride OrElse m_blnIsReadOnly
        Dim ConnectionType As CCCOLEDBBaseConnectionType = SelectedConnectionType
        ' With no type selected, only the label fonts are reset, and the early Return also skips
        ' SetStandardFormAppearance.
        If ConnectionType Is Nothing Then
            lblDataSource.Font = New System.Drawing.Font(Font, FontStyle.Regular)
            lblDatabaseName.Font = New System.Drawing.Font(Font, FontStyle.Regular)
            Return
        Else
            lblDataSource.Text = $"{ConnectionType.DataSourceCaption}:"
            If ConnectionType.ConnectionStringDataSourceParameterIsApplicable Then
                txtDataSource.ReadOnly = m_blnIsReadOnly
                btnSelectFile.Visible = ConnectionType.IsDataSourceAFile
                btnSelectFile.Enabled = Not m_blnIsReadOnly
                ' For example, a file-based type with AllowEditFileNameFormat False gives a
                ' read-only box, and a non-file type gives a read-only box that is also cleared on
                ' the next line.
                txtFileNameFormat.ReadOnly = m_blnIsReadOnly OrElse (Not m_blnAllowEditFileNameFormat) OrElse Not ConnectionType.IsDataSourceAFile
                If Not ConnectionType.IsDataSourceAFile Then
                    txtFileNameFormat.Clear()
                End If
            Else
                txtDataSource.ReadOnly = True
                txtDataSource.Clear()
                btnSelectFile.Visible = False
                txtFileNameFormat.ReadOnly = True
                txtFileNameFormat.Clear()
            End If
            ' The row-header box is enabled only for a file-based data source that is applicable
            ' and supports row headers, with the control not read-only and
            ' AllowFileIncludesRowHeaderOption True. Any other case also unchecks it.
            If ConnectionType.ConnectionStringDataSourceParameterIsApplicable AndAlso ConnectionType.IsDataSourceAFile AndAlso ConnectionType.IsFileContainsRowHeaderApplicable Then
                chkIncludesRowHeader.Enabled = Not m_blnIsReadOnly AndAlso AllowFileIncludesRowHeaderOption
            Else
                chkIncludesRowHeader.Enabled = False
                chkIncludesRowHeader.Checked = False
            End If
            If ConnectionType.ConnectionStringDatabaseNameParameterIsApplicable Then
                txtDatabaseName.ReadOnly = m_blnIsReadOnly
            Else
                txtDatabaseName.ReadOnly = True
                txtDatabaseName.Clear()
            End If
            If ConnectionType.ConnectionStringUseTrustedConnectionParameterIsApplicable Then
                chkUseTrustedAuthentication.Enabled = Not m_blnIsReadOnly
            Else
                chkUseTrustedAuthentication.Enabled = False
                chkUseTrustedAuthentication.Checked = False
            End If
            ' The user name is editable only when the type uses it and trusted authentication is
            ' off; otherwise it is cleared.
            If ConnectionType.ConnectionStringUsernameParameterIsApplicable AndAlso Not chkUseTrustedAuthentication.Checked Then
                txtUsername.ReadOnly = m_blnIsReadOnly
            Else
                txtUsername.ReadOnly = True
                txtUsername.Clear()
            End If
            If ConnectionType.ConnectionStringPasswordParameterIsApplicable AndAlso Not chkUseTrustedAuthentication.Checked Then
                txtPassword.ReadOnly = m_blnIsReadOnly
            Else
                txtPassword.ReadOnly = True
                txtPassword.Clear()
            End If
            If ConnectionType.IsConnectionStringManuallyEditable Then
                txtConnectionString.ReadOnly = m_blnIsReadOnly
            Else
                txtConnectionString.ReadOnly = True
            End If

            ' A bold label marks a required field, but only when the control is editable and
            ' ShowRequiredFieldsAsOptional is False.
            If (Not ShowRequiredFieldsAsOptional AndAlso ConnectionType.IsDataSourceRequired AndAlso m_blnIsReadOnly = False) Then
                lblDataSource.Font = New System.Drawing.Font(Font, FontStyle.Bold)
            Else
                lblDataSource.Font = New System.Drawing.Font(Font, FontStyle.Regular)
            End If
            If (Not ShowRequiredFieldsAsOptional AndAlso ConnectionType.IsDatabaseNameRequired AndAlso m_blnIsReadOnly = False) Then
                lblDatabaseName.Font = New System.Drawing.Font(Font, FontStyle.Bold)
            Else
                lblDatabaseName.Font = New System.Drawing.Font(Font, FontStyle.Regular)
            End If

        End If

        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(Me)
    End Sub

    ''' <summary>
    ''' Returns the factory's result built from the selected row's object, or Nothing when no row is
    ''' selected.
    ''' </summary>
    Public Function FindConnectionTypeCopy() As CCCOLEDBBaseConnectionType
        If SelectedConnectionType IsNot Nothing Then
            Return CCCOLEDBConnectionTypeFactory.CreateConnectionType(SelectedConnectionType)
        Else
            Return Nothing
        End If
    End Function

    Public ReadOnly Property SelectedConnectionType() As CCCOLEDBBaseConnectionType
        Get
            ' Gives Nothing when no row is selected or the value is not a connection type.
            Return TryCast(cboConnectionType.Value, CCCOLEDBBaseConnectionType)
        End Get
    End Property

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        If SelectedConnectionType IsNot Nothing Then
            ' Copies the box text first, so a manual edit not yet committed by Leave is the one
            ' that gets tested.
            SelectedConnectionType.ConnectionString = txtConnectionString.Text
            Dim objBrokenRules As FENSALIXBrokenRulesList = SelectedConnectionType.Validate(False, False)
            ' A Nothing list counts as success and still shows the success message.
            If objBrokenRules IsNot Nothing Then
                If Not objBrokenRules.IsAllValid Then
                    FENSALIXMessagePresentation.ShowValidationMessage(objBrokenRules, Me.FindForm, btnTest)
                    Return
                End If
            End If
            FENSALIXMessagePresentation.ShowMessage("A database connection was successfully established using the supplied parameters", "Connection Successful", Me.FindForm, btnTest, MessageIconType.InfoMessage)
        End If
    End Sub

    Public Sub OnConnectionTypeValueChanged(ByVal e As CCCOLEDBConnectionTypeChangesArgs)
        RaiseEvent ConnectionTypeValueUpdated(e)
    End Sub

    ''' <summary>
    ''' Each value maps to the row order set in LoadConnectionTypeCombo; any other value leaves the
    ''' selection unchanged.
    ''' </summary>
    Private Sub ConnectionTypeValueChangedHandler(ByVal e As CCCOLEDBConnectionTypeChangesArgs) Handles Me.ConnectionTypeValueUpdated
        'Selects the matching connection type in the drop down list
        Select Case e.ConnectionType
            Case ImportSourceType.SQLServer
                cboConnectionType.SelectedIndex = 0
            Case ImportSourceType.Access
                cboConnectionType.SelectedIndex = 1
            Case ImportSourceType.Excel
                cboConnectionType.SelectedIndex = 2
            Case ImportSourceType.Custom 'Custom
                cboConnectionType.SelectedIndex = 3
        End Select
    End Sub

    Private Sub cboConnectionType_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConnectionType.ValueChanged
        ' Puts the kept full string back before the other fields are assigned, so manually
        ' editable types start from the full text and not from the shown version.
        If SelectedConnectionType IsNot Nothing AndAlso SelectedConnectionType.IsConnectionStringManuallyEditable Then
            SelectedConnectionType.ConnectionString = m_strUnmaskedConStr
        End If
        If SelectedConnectionType IsNot Nothing Then
            ' The current UI entries carry over into the newly selected object, but the file name
            ' mask is reset to that type's default instead.
            SelectedConnectionType.DataSource = txtDataSource.Text
            SelectedConnectionType.DataSourceFileNameMask = SelectedConnectionType.DefaultDataSourceFileNameMask
            SelectedConnectionType.DatabaseName = txtDatabaseName.Text
            SelectedConnectionType.UseTrustedConnection = chkUseTrustedAuthentication.Checked
            SelectedConnectionType.Username = txtUsername.Text
            SelectedConnectionType.Password = txtPassword.Text
            SelectedConnectionType.FileContainsRowHeader = chkIncludesRowHeader.Checked
            m_strUnmaskedConStr = SelectedConnectionType.ConnectionString
            txtConnectionString.Text = SelectedConnectionType.DisplayConnectionString
            txtFileNameFormat.Text = SelectedConnectionType.DataSourceFileNameMask
        End If
        SetControls()
        OnValuesUpdated(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Keeps the kept full string and the shown string in step after any change to the object.
    ''' </summary>
    Private Sub UpdateConnectionString()
        If SelectedConnectionType IsNot Nothing Then
            m_strUnmaskedConStr = SelectedConnectionType.ConnectionString
            txtConnectionString.Text = SelectedConnectionType.DisplayConnectionString
        End If
    End Sub

    Private Sub chkUseTrustedAuthentication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseTrustedAuthentication.CheckedChanged
        If SelectedConnectionType IsNot Nothing Then
            ' SetControls runs first, so when trusted authentication is checked the user name and
            ' password boxes are already cleared, and those blanks are what get copied into the
            ' object.
            SetControls()
            SelectedConnectionType.UseTrustedConnection = chkUseTrustedAuthentication.Checked
            SelectedConnectionType.Username = txtUsername.Text
            SelectedConnectionType.Password = txtPassword.Text
            UpdateConnectionString()
            OnValuesUpdated(Me, New EventArgs)
        End If
    End Sub

    Private Sub txtConnectionString_Leave(sender As System.Object, e As System.EventArgs) Handles txtConnectionString.Leave
        If SelectedConnectionType IsNot Nothing Then
            'Don't update the connectionString from the display connection string as the latter does not take into account hidden parameters
            SelectedConnectionType.ConnectionString = txtConnectionString.Text
        End If
    End Sub

    Private Sub txtDataSource_Leave(sender As System.Object, e As System.EventArgs) Handles txtDataSource.Leave
        If SelectedConnectionType IsNot Nothing Then
            SelectedConnectionType.DataSource = txtDataSource.Text
            UpdateConnectionString()
        End If
    End Sub

    Private Sub txtFileNameFormat_Leave(sender As System.Object, e As System.EventArgs) Handles txtFileNameFormat.Leave
        If SelectedConnectionType IsNot Nothing Then
            'Commas are reserved characters so switch them with semicolons
            txtFileNameFormat.Text = txtFileNameFormat.Text.Replace(",", ";")
            SelectedConnectionType.DataSourceFileNameMask = txtFileNameFormat.Text
            UpdateConnectionString()
        End If
    End Sub

    Private Sub chkIncludesRowHeader_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkIncludesRowHeader.CheckedChanged
        If SelectedConnectionType IsNot Nothing Then
            SelectedConnectionType.FileContainsRowHeader = chkIncludesRowHeader.Checked
            UpdateConnectionString()
            OnValuesUpdated(Me, New EventArgs)
        End If
    End Sub

    Private Sub txtDatabaseName_Leave(sender As System.Object, e As System.EventArgs) Handles txtDatabaseName.Leave
        If SelectedConnectionType IsNot Nothing Then
            SelectedConnectionType.DatabaseName = txtDatabaseName.Text
            UpdateConnectionString()
        End If
    End Sub

    Private Sub txtUsername_Leave(sender As System.Object, e As System.EventArgs) Handles txtUsername.Leave
        If SelectedConnectionType IsNot Nothing Then
            SelectedConnectionType.Username = txtUsername.Text
            UpdateConnectionString()
        End If
    End Sub

    Private Sub txtPassword_Leave(sender As System.Object, e As System.EventArgs) Handles txtPassword.Leave
        If SelectedConnectionType IsNot Nothing Then
            SelectedConnectionType.Password = txtPassword.Text
            UpdateConnectionString()
        End If
    End Sub

    Private Sub btnSelectFile_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectFile.Click
        ' Only file-based types with an applicable data source can browse. The dialog gets the
        ' current mask, the type's text and the current path.
        If SelectedConnectionType IsNot Nothing AndAlso SelectedConnectionType.IsDataSourceAFile AndAlso SelectedConnectionType.ConnectionStringDataSourceParameterIsApplicable Then
            Dim FileName As String = TorbeRelDialogLibrary.BrowseForSingleFile(SelectedConnectionType.DataSourceFileNameMask, SelectedConnectionType.ToString(), txtDataSource.Text, Me.FindForm, Nothing)
            ' An empty result, such as a cancelled dialog, leaves both the object and the box
            ' unchanged.
            If Len(FileName) > 0 Then
                SelectedConnectionType.DataSource = FileName
                txtDataSource.Text = FileName
                UpdateConnectionString()
            End If
        End If
    End Sub

    Private Sub AnyTextField_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
            txtDataSource.TextChanged, txtDatabaseName.TextChanged, txtUsername.TextChanged, txtPassword.TextChanged, txtConnectionString.TextChanged
        ' Fires on every keystroke, but the object only takes the text on Leave, so listeners can
        ' be told of a change before SelectedConnectionType holds it.
        OnValuesUpdated(Me, New EventArgs)
    End Sub

#End Region


End Class
