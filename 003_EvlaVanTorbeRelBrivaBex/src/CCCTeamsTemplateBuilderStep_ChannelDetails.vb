Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCTeamsTemplateBuilderStep_ChannelDetails
    Private m_AzureADTeamsDefinition As CCCAzureADDataSourceDataSet
    Private m_AzureADChannelObjectID As System.Nullable(Of System.Guid)
    Private m_HasUserEditedData As Boolean = False
    Private m_blnChannelOwnerObjectInitialised As Boolean = False
    Private m_blnChannelMemberObjectInitialised As Boolean = False
    Private m_IsNew As Boolean = False


    ''' <summary>
    ''' A channel ID of Nothing means a new channel. It gets a fresh GUID, and the edited flag
    ''' starts True, so closing without OK always asks for confirmation and removes the new rows.
    ''' </summary>
    Public Sub Initialise(ByRef AzureADTeamsDefinition As CCCAzureADDataSourceDataSet, ByVal AzureADChannelObjectID As System.Nullable(Of System.Guid))
        m_AzureADTeamsDefinition = AzureADTeamsDefinition
        If AzureADChannelObjectID.HasValue = True Then
            m_AzureADChannelObjectID = AzureADChannelObjectID
            m_IsNew = False
        Else
            m_IsNew = True
            m_AzureADChannelObjectID = System.Guid.NewGuid
            m_HasUserEditedData = True
        End If

        ' The handler is detached while the control loads, so any DataChanged raised during
        ' loading does not mark the form as edited. Removing before adding also keeps a repeat
        ' call from subscribing twice, because RemoveHandler on an unattached handler does
        ' nothing.
        RemoveHandler ucChannelObject.DataChanged, AddressOf Me.DataChangedHandler
        ucChannelObject.Initialise(AzureADTeamsDefinition, AzureADObjectType.Channel, m_AzureADChannelObjectID)
        AddHandler ucChannelObject.DataChanged, AddressOf Me.DataChangedHandler

    End Sub

    Private Function ValidateForm() As CCCBrokenRulesList
        Dim objBrokenRules As New CCCBrokenRulesList

        ' Validation reads the dataset rows, not the controls. An empty result adds one error
        ' instead of indexing (0). Only the first row of each set is checked.
        If m_AzureADTeamsDefinition.AzureAD_ChannelRow(m_AzureADChannelObjectID).Length = 0 Then
            objBrokenRules.Add("You must have Channel configuration.", EnforcementLevel.StrictEnforcement)
        Else
            CCCValidationLibrary.ValidateNotBlank(m_AzureADTeamsDefinition.AzureAD_ChannelRow(m_AzureADChannelObjectID)(0).DataSourceID, "Data Source Name for Channel configuration", EnforcementLevel.StrictEnforcement, objBrokenRules)
            CCCValidationLibrary.ValidateNotBlank(m_AzureADTeamsDefinition.AzureAD_ChannelRow(m_AzureADChannelObjectID)(0).AzureADObjectNameText, "Name Text for Channel configuration", EnforcementLevel.StrictEnforcement, objBrokenRules)
        End If

        If m_AzureADTeamsDefinition.AzureAD_DataSourceObjectRow(AzureADObjectType.Channel_Owner, m_AzureADChannelObjectID).Length = 0 Then
            objBrokenRules.Add("You must have Channel Owner configuration.", EnforcementLevel.StrictEnforcement)
        Else
            CCCValidationLibrary.ValidateNotBlank(m_AzureADTeamsDefinition.AzureAD_DataSourceObjectRow(AzureADObjectType.Channel_Owner, m_AzureADChannelObjectID)(0).DataSourceID, "Data Source Name for Channel Owner configuration", EnforcementLevel.StrictEnforcement, objBrokenRules)
            CCCValidationLibrary.ValidateNotBlank(m_AzureADTeamsDefinition.AzureAD_DataSourceObjectRow(AzureADObjectType.Channel_Owner, m_AzureADChannelObjectID)(0).AzureADObjectNameText, "Name Text for Channel Owner configuration", EnforcementLevel.StrictEnforcement, objBrokenRules)
        End If

        If m_AzureADTeamsDefinition.AzureAD_DataSourceObjectRow(AzureADObjectType.Channel_Member, m_AzureADChannelObjectID).Length = 0 Then
            objBrokenRules.Add("You must have Channel Member configuration.", EnforcementLevel.StrictEnforcement)
        Else
            CCCValidationLibrary.ValidateNotBlank(m_AzureADTeamsDefinition.AzureAD_DataSourceObjectRow(AzureADObjectType.Channel_Member, m_AzureADChannelObjectID)(0).DataSourceID, "Data Source Name for Channel Member configuration", EnforcementLevel.StrictEnforcement, objBrokenRules)
            CCCValidationLibrary.ValidateNotBlank(m_AzureADTeamsDefinition.AzureAD_DataSourceObjectRow(AzureADObjectType.Channel_Member, m_AzureADChannelObjectID)(0).AzureADObjectNameText, "Name Text for Channel Member configuration", EnforcementLevel.StrictEnforcement, objBrokenRules)
        End If

        Return objBrokenRules
    End Function

    Private Sub tabChannel_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabChannel.SelectedTabChanged
        'check to see if we've changed to the Channel Owner/Channel Member tab.  If we have and we havent already initialised the object usercontrol, then do so
        If tabChannel.SelectedTab Is pagChannelOwner Then
            ' The owner control is loaded lazily on its first visit. Once anything has been edited
            ' it is reloaded on every visit, so it reflects what other tabs saved into the
            ' dataset. For a new channel the flag is already True, so it reloads every time.
            If m_blnChannelOwnerObjectInitialised = False Or m_HasUserEditedData = True Then
                'initialise the object usercontrol
                RemoveHandler ucChannelOwnerObject.DataChanged, AddressOf Me.DataChangedHandler
                ucChannelOwnerObject.Initialise(m_AzureADTeamsDefinition, AzureADObjectType.Channel_Owner, m_AzureADChannelObjectID)
                AddHandler ucChannelOwnerObject.DataChanged, AddressOf Me.DataChangedHandler
                m_blnChannelOwnerObjectInitialised = True
            End If
        ElseIf tabChannel.SelectedTab Is pagChannelMember Then
            If m_blnChannelMemberObjectInitialised = False Or m_HasUserEditedData = True Then
                'initialise the object usercontrol
                RemoveHandler ucChannelMemberObject.DataChanged, AddressOf Me.DataChangedHandler
                ucChannelMemberObject.Initialise(m_AzureADTeamsDefinition, AzureADObjectType.Channel_Member, m_AzureADChannelObjectID)
                AddHandler ucChannelMemberObject.DataChanged, AddressOf Me.DataChangedHandler
                m_blnChannelMemberObjectInitialised = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' ChangingSelectedTab fires before the switch, so SelectedTab is still the tab being left.
    ''' That lets its view be saved to the dataset before the next tab reads it. This overload
    ''' differs from the SelectedTabChanged handler only by the argument type.
    ''' </summary>
    Private Sub tabChannel_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.Tab.TabCancelEventArgs) Handles tabChannel.ChangingSelectedTab
        'import the data from the object usercontrol into the dataset before moving onto another tab.  this then retains the settings for when we return to this tab.
        ' only import data into DS if we opened tab or have user selected new conditions
        If tabChannel.SelectedTab Is pagChannelOwner Then
            If (m_blnChannelOwnerObjectInitialised = False) Or (m_HasUserEditedData = True) Then
                ucChannelOwnerObject.ImportViewForDataSource()
            End If
        ElseIf tabChannel.SelectedTab Is pagChannelMember Then
            If (m_blnChannelMemberObjectInitialised = False) Or (m_HasUserEditedData = True) Then
                ucChannelMemberObject.ImportViewForDataSource()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Overridable, so a derived form can replace the edit tracking.
    ''' </summary>
    Public Overridable Sub DataChangedHandler()
        'store a flag so that we know the user has made an edit.  this is used when the form closes to determine if the user gets a warning message asking if they're sure
        m_HasUserEditedData = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objBrokenRules As CCCBrokenRulesList = ValidateForm()

        If objBrokenRules.IsAllValid = True Then
            'import the data from the object usercontrols into the dataset
            ucChannelObject.ImportViewForDataSource()
            ucChannelOwnerObject.ImportViewForDataSource()
            ucChannelMemberObject.ImportViewForDataSource()

            ' Cleared before Close so FormClosing neither prompts nor discards the rows just
            ' imported.
            m_HasUserEditedData = False

            Me.Close()
        Else
            'Error message when form is not complete
            CCCMessagePresentation.ShowValidationMessage(objBrokenRules, Me, Nothing)
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel and the title-bar close both go through FormClosing, so the confirmation and
        ' discard logic lives in one place.
        Me.Close()
    End Sub

    Private Sub CCCTeamsTemplateBuilderStep_ChannelDetails_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Dont close the form unless this returns success
        If Not CloseForm() Then
            ' Cancelling the close keeps the dialog open with its edits intact when the user
            ' answers No.
            e.Cancel = True
        End If
    End Sub

    Private Function CloseForm() As Boolean
        Dim CloseFormOK As Boolean = True
        If m_HasUserEditedData = True Then
            'ask the user if they're sure they want to cancel
            If CCCMessagePresentation.ShowAskQuestion("Are you sure you want to Cancel and lose these changes?", "Confirm Cancel", Me, btnCancel) = True Then
                ' A new channel's rows did not exist before the dialog opened, so they are deleted
                ' outright instead of reverted.
                If m_IsNew = True Then
                    'delete the details from the datasource.  this is necessary because the delete is only softdeleted when changes accepted.
                    m_AzureADTeamsDefinition.DeleteObjectRows(m_AzureADTeamsDefinition.AzureAD_ChannelRow(m_AzureADChannelObjectID))
                    m_AzureADTeamsDefinition.DeleteObjectRows(m_AzureADTeamsDefinition.AzureAD_ChannelObjectsRow(m_AzureADChannelObjectID))
                Else
                    'reject the changes so that the data is back to how it was before the user started editing
                    For Each objRow As CCC_AzureAD_DataSource_ObjectRow In m_AzureADTeamsDefinition.AzureAD_ChannelRow(m_AzureADChannelObjectID)
                        ' RejectChanges returns each row to its values as of the last
                        ' AcceptChanges.
                        objRow.RejectChanges()
                    Next
                    For Each objRow As CCC_AzureAD_DataSource_ObjectRow In m_AzureADTeamsDefinition.AzureAD_ChannelObjectsRow(m_AzureADChannelObjectID)
                        objRow.RejectChanges()
                    Next
                End If
            Else
                ' The user chose to keep editing, so the close is refused and nothing is reverted.
                CloseFormOK = False
            End If
        End If
        Return CloseFormOK
    End Function


End Class
