Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Dialog that builds one export setting: an LDAP path or a username expression. Call Initialise
''' before showing it; the result goes out through OnSavingChanges.
''' </summary>
Public Class CCCActiveDirectoryExportConfigurationPanel_StringBuilder


    Private Property MyDataSourceID As Guid
    Private Property IsEditingLDAPPath As Boolean

    ''' <summary>
    ''' Edit box whose text seeds the dialog in Initialise; it is passed back unchanged in the event
    ''' args so the handler knows which box the built string belongs to.
    ''' </summary>
    Private m_Sender As CCCEditBox
    ''' <summary>
    ''' Caption supplies the window title, the label, and the field name in the validation message
    ''' for the username page.
    ''' </summary>
    Private m_Caption As String

    ''' <summary>
    ''' Use this method instead of the Shadows New statement
    ''' </summary>
    Public Sub Initialise(ByVal DataSourceID As Guid, IsLDAPPathSelected As Boolean,
                          ByVal Sender As CCCEditBox, ByVal Caption As String)

        MyDataSourceID = DataSourceID
        IsEditingLDAPPath = IsLDAPPathSelected
        m_Sender = Sender
        m_Caption = Caption

        ' Only the page for the chosen mode gets its field list filled, so the other combo box
        ' stays empty.
        If IsEditingLDAPPath Then
            pgUsername.TabVisible = False
            pgPath.TabVisible = True
            LoadDataField(cboDataField)
        Else
            pgUsername.TabVisible = True
            pgPath.TabVisible = False
            LoadDataField(cboUsername_DataField)
        End If

        If Not CCCBlankLibrary.IsBlank(Sender.Text) Then

            If Not IsLDAPPathSelected Then
                txtStringToBuild.Text = Sender.Text
            Else
                ' With a comma the text is treated as a full path and split into the path box and
                ' the two DC boxes.
                If Sender.Text.Contains(",") Then

                    Dim Strings() As String = Sender.Text.Split(","c)
                    Dim countDC As Integer = 1

                    For Each txt As String In Strings

                        ' The match ignores case. The LDAP part replaces the box text instead of
                        ' appending to it, so any parts before it are lost; it must come first.
                        If txt.ToLower.Contains("ldap://") Then
                            txtLDAP_OU.Text = Trim(txt)
                        ElseIf txt.ToLower.Contains("dc=") Then

                            countDC = countDC + 1
                            If countDC = 2 Then
                                ' Only the text after the first "=" is kept, without the "DC="
                                ' prefix, because StoreChanges adds that prefix back.
                                txtLDAP_DC1.Text = txt.Split("="c)(1)
                            ElseIf countDC = 3 Then
                                txtLDAP_DC2.Text = txt.Split("="c)(1)
                            Else
                                txtLDAP_DC1.Text = String.Empty
                                txtLDAP_DC2.Text = String.Empty
                            End If

                        Else
                            ' Other parts are joined back on with commas, which keeps multi-level
                            ' units such as "OU=East" in the path.
                            txtLDAP_OU.Text = String.Concat(txtLDAP_OU.Text, ",", Trim(txt))
                        End If

                    Next

                Else
                    ' Text without a comma goes whole into the first DC box, leaving the path box
                    ' at its default.
                    txtLDAP_DC1.Text = Sender.Text
                End If

            End If

        End If
        Me.Text = String.Format("Build {0} String", Caption)

        lblStringToBuilder.Text = String.Concat(Caption, ":")

        ' Tabs are hidden, so only the page chosen in Initialise can be used.
        tabDetails.ShowTabs = False

    End Sub

#Region " Events "

    ''' <summary>
    ''' This is the only way a result leaves the dialog; Cancel closes without raising it.
    ''' </summary>
    Public Event OnSavingChanges(e As CCCActiveDirectoryExportEventArgs)

#End Region

#Region " Properties "

    Private ReadOnly Property DataSourceDefinition As CCCDataSourceDataSet
        Get

            ' A blank ID yields Nothing, which leaves the field lists empty. Each read fetches the
            ' definition again.
            If CCCBlankLibrary.IsBlank(Me.MyDataSourceID) Then
                Return Nothing
            Else
                Return CCCMetaData.GetDataSource(Me.MyDataSourceID)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Reading returns the selected text. Writing replaces the selection, or inserts at the caret
    ''' when nothing is selected.
    ''' </summary>
    Private Property SelectedUsernameText As String
        Get
            Return Me.txtStringToBuild.SelectedText
        End Get
        Set(value As String)
            ' Writes through SelectedText so tokens land at the selection instead of always at the
            ' end.
            Me.txtStringToBuild.SelectedText = value
            Me.txtStringToBuild.Focus()
        End Set
    End Property

#End Region

#Region " Widget Events "

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Closing is left to StoreChanges, so an invalid form keeps the dialog open.
        StoreChanges()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region


    Private Sub btnFunctionsAdd_Click(sender As Object, e As EventArgs) Handles btnFunctionsAdd.Click
        If Me.cboFunctions.SelectedValue IsNot Nothing Then
            ' Spaces are removed from the token before it is inserted.
            Me.SelectedUsernameText = String.Format("{0}", Me.cboFunctions.SelectedValue.ToString.Replace(" ", ""))
        End If
    End Sub
    Private Sub btnUsername_DataFiledAdd_Click(sender As Object, e As EventArgs) Handles btnUsername_DataFiledAdd.Click
        If Me.cboUsername_DataField.SelectedValue IsNot Nothing Then
            Me.SelectedUsernameText = String.Format("{0}", Me.cboUsername_DataField.SelectedValue.ToString.Replace(" ", ""))
        End If
    End Sub

    ''' <summary>
    ''' Clearing the selection and the items first stops repeated loads from stacking duplicate
    ''' entries.
    ''' </summary>
    Private Sub LoadDataField(cbo As CCCComboBox)

        cbo.SelectedValue = Nothing
        cbo.Items.Clear()

        ' DataSourceDefinition is read twice here, so the definition is fetched twice per load.
        If Not CCCBlankLibrary.IsBlank(Me.DataSourceDefinition) Then

            For Each fieldName As String In CCCMetaData.GetListOfFields(Me.DataSourceDefinition, True, True)
                cbo.Items.Add(fieldName)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Empties only the LDAP page list; the username list is left as it is.
    ''' </summary>
    Private Sub ClearDataField()
        Me.cboDataField.Items.Clear()
    End Sub

    Private Sub btnAddDataField_Click(sender As Object, e As EventArgs) Handles btnAddDataField.Click

        If Me.cboDataField.SelectedValue IsNot Nothing Then
            ' Replaces the whole unit text, which runs txtOU_TextChanged and rebuilds the path.
            Me.txtOU.Text = String.Format("{0}", Me.cboDataField.SelectedValue.ToString.Replace(" ", ""))
            Me.txtOU.Focus()
        End If

    End Sub

    Private Sub chkUseOU_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseOU.CheckedChanged

        ' The unit controls can be edited only while the box is ticked.
        Me.cboDataField.Enabled = Me.chkUseOU.Checked
        Me.btnAddDataField.Enabled = Me.chkUseOU.Checked
        Me.txtOU.Enabled = Me.chkUseOU.Checked

        If Me.chkUseOU.Checked Then
            ' A bold label shows that the unit part takes part in the path.
            Me.lblOU.Font = New System.Drawing.Font(Me.lblOU.Font, System.Drawing.FontStyle.Bold)
        Else
            Me.lblOU.Font = New System.Drawing.Font(Me.lblOU.Font, System.Drawing.FontStyle.Regular)
            ' Unticking discards any unit already built into the path.
            Me.txtLDAP_OU.Text = "LDAP://CN=Users"
        End If

    End Sub

    Private Sub txtOU_TextChanged(sender As Object, e As EventArgs) Handles txtOU.TextChanged
        If Me.chkUseOU.Checked Then
            Me.txtLDAP_OU.Text = String.Format("LDAP://OU={0}", Me.txtOU.Text)
        Else
            Me.txtLDAP_OU.Text = "LDAP://CN=Users"
        End If
    End Sub


#Region " Validation "

    ''' <summary>
    ''' Each blank field adds one entry to the list. Only the fields of the visible page are
    ''' checked, so hidden-page values never block saving.
    ''' </summary>
    Private Function ValidateForm() As CCCBrokenRulesList

        Dim oInvalidItems As New CCCBrokenRulesList


        If Me.IsEditingLDAPPath Then
            CCCValidationLibrary.ValidateNotBlank(Me.txtLDAP_OU.Text, "LDAP Path", EnforcementLevel.StrictEnforcement, oInvalidItems)
            ' Both DC boxes are required, so every saved path has exactly two DC parts.
            CCCValidationLibrary.ValidateNotBlank(Me.txtLDAP_DC1.Text, "DC", EnforcementLevel.StrictEnforcement, oInvalidItems)
            CCCValidationLibrary.ValidateNotBlank(Me.txtLDAP_DC2.Text, "DC", EnforcementLevel.StrictEnforcement, oInvalidItems)

        Else
            CCCValidationLibrary.ValidateNotBlank(Me.txtStringToBuild.Text, Me.m_Caption, EnforcementLevel.StrictEnforcement, oInvalidItems)

        End If

        Return oInvalidItems

    End Function

    Private Sub StoreChanges()

        Dim oInvalidItems As CCCBrokenRulesList = ValidateForm()

        ' The dialog closes only after valid input. On errors it stays open and shows the broken
        ' rules.
        If oInvalidItems.IsAllValid Then

            If Me.IsEditingLDAPPath Then
                RaiseEvent OnSavingChanges(New CCCActiveDirectoryExportEventArgs() With {.Sender = m_Sender, .IsEditingLDAPPath = True,
                                           .StringToBuild = String.Format("{0},DC={1},DC={2}", Me.txtLDAP_OU.Text, Me.txtLDAP_DC1.Text, Me.txtLDAP_DC2.Text)})
            Else
                RaiseEvent OnSavingChanges(New CCCActiveDirectoryExportEventArgs() With {.Sender = m_Sender, .IsEditingLDAPPath = False,
                           .StringToBuild = Me.txtStringToBuild.Text})
            End If

            ' Closing happens after the event is raised, so handlers run while the dialog is still
            ' open.
            Me.Close()


        Else
            ' The message is anchored to the OK button, and the form stays open for correction.
            CCCMessagePresentation.ShowValidationMessage(oInvalidItems, Me, Me.btnOK)
        End If

    End Sub

#End Region

End Class
