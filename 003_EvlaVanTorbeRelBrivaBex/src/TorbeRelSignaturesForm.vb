Imports System
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Edits the one system signature record, which holds a default and a global signature, each as
''' plain text, RTF and HTML, and can copy the default signature onto user records when the record
''' is saved.
''' </summary>
Public Class TorbeRelSignaturesForm
    Inherits CCCbaseDetailsForm

    ''' <summary>
    ''' InitialiseSignatureForm runs before the form is opened, so the row is already set when the
    ''' modal form appears.
    ''' </summary>
    Public Shared Sub ShowSystemSignatureForm(ByVal CallingForm As Form)

        Dim ssf As TorbeRelSignaturesForm = FENSALIXObjectFactory.CreateObject(Of TorbeRelSignaturesForm)(CallingForm)
        ssf.InitialiseSignatureForm()
        FENSALIXFormOpener.OpenFormModal(ssf, CallingForm)

    End Sub

    ''' <summary>
    ''' The designer builds the two hidden tab pages and their editors, and SetFields still fills
    ''' the default RTF editor even though its tab is not shown.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'The default RTF Signature tab is being made invisible deliberately pending the introduction of complex 
        'RTF documents in the Email.
        'inserted if you want to hide this tab
        Me.pagDefaultRTFSignature.TabVisible = False
        'inserted if you want to hide this tab
        Me.UiTabPage7.TabVisible = False
    End Sub

    ''' <summary>
    ''' When no row exists, a new row gets an empty string for all six signatures and a fresh GUID
    ''' key, and it is added to the table. When one row exists, the row passed on is the result of
    ''' CreateDataSetCopyForOriginalRow for that loaded row. In both cases the fields stay editable.
    ''' </summary>
    Private Sub InitialiseSignatureForm()

        Dim SystemSignatureTable As FENSALIX_SystemSignatureDataTable = Me.GetSystemSignatureDataTable()
        Dim SystemSignatureRow As FENSALIX_SystemSignatureRow = Nothing
        'First determine the mode of the form and then call the appropriate method.
        If SystemSignatureTable.Count = 0 Then
            SystemSignatureRow = SystemSignatureTable.NewRow
            SystemSignatureRow.DefaultHTMLSignature = ""
            SystemSignatureRow.DefaultPlainTextSignature = ""
            SystemSignatureRow.DefaultRTFSignature = ""
            SystemSignatureRow.GlobalHTMLSignature = ""
            SystemSignatureRow.GlobalPlainTextSignature = ""
            SystemSignatureRow.GlobalRTFSignature = ""
            SystemSignatureRow.SystemSignatureID = Guid.NewGuid
            SystemSignatureTable.AddRow(SystemSignatureRow)
        Else
            SystemSignatureRow = CType(FENSALIXDataSet.CreateDataSetCopyForOriginalRow(SystemSignatureTable(0), True, Nothing, Nothing), FENSALIX_SystemSignatureRow)
        End If
        InitialiseFormForDataRowCore(SystemSignatureRow, False)
    End Sub

    ''' <summary>
    ''' This is a typed view of the base class row. CType throws InvalidCastException if the base
    ''' row is of another type.
    ''' </summary>
    Private ReadOnly Property DataRow() As FENSALIX_SystemSignatureRow
        Get
            Return CType(MyBase.DataRow, FENSALIX_SystemSignatureRow)
        End Get
    End Property

    ''' <summary>
    ''' The base call must come first because it stores the row that SetFields reads through
    ''' DataRow. The handlers are attached only after SetFields, so loading values into the editors
    ''' does not set HasUserEditedData.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)

        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)
        ' No-copy is the starting choice each time the form is initialised.
        Me.optNoCopy.Checked = True
        Me.SetFields()
        Me.SetEventHandlers()
    End Sub


    ''' <summary>
    ''' Each change handler below does one thing: it sets HasUserEditedData. SetEventHandlers wires
    ''' them to the editors.
    ''' </summary>
    Private Sub Default_EditBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.HasUserEditedData = True
    End Sub

    Private Sub Default_RTF_RtfChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.HasUserEditedData = True
    End Sub

    Private Sub Default_HTML_HTMLTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.HasUserEditedData = True
    End Sub

    '******************************************************************************************
    Private Sub Global_EditBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.HasUserEditedData = True
    End Sub

    Private Sub Global_RTF_RtfChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.HasUserEditedData = True
    End Sub

    Private Sub Global_HTML_HTMLTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.HasUserEditedData = True
    End Sub

    ''' <summary>
    ''' Validated also sets the edited flag, so an HTML editor counts as edited once it is
    ''' validated, even if its text did not change.
    ''' </summary>
    Private Sub Global_HTML_HTMLValidated(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.HasUserEditedData = True
    End Sub

    Private Sub Default_HTML_HTMLValidated(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.HasUserEditedData = True
    End Sub
    '**********************************************************************************************
    Private Function GetSystemSignatureDataTable() As FENSALIX_SystemSignatureDataTable

        Dim SystemSignatureTable As FENSALIX_SystemSignatureDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemSignatureDataTable)(Me)
        Dim SystemSignatureDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(SystemSignatureTable)

        'Add the columns that are displayed on the Form to the DataView. 
        'In addition add any hidden columns which are needed to create an unambiguous initial SELECT list and/or WHERE condition
        SystemSignatureDataView.Columns.AddAllColumns(False, False)

        'Populate the data table
        SystemSignatureTable.TableAdapter.Load(SystemSignatureTable, SystemSignatureDataView)
        FENSALIXCheck.CheckCondition(SystemSignatureTable.Count <= 1, "Expected 1 or 0 rows but got {0}", SystemSignatureTable.Count)

        Return SystemSignatureTable
    End Function
    '********************************************************************************************
    Protected Friend Overrides Function StoreChangesIfValid(ByVal IgnoreDataConflicts As Boolean) As FENSALIXBrokenRulesList

        Me.DataRow.DefaultPlainTextSignature = Me.txtDefaultPlainText.Text
        Me.DataRow.DefaultRTFSignature = Me.rtfDefaultRTF.Rtf
        Me.DataRow.DefaultHTMLSignature = Me.htmDefaultHTML.HtmlText
        Me.DataRow.GlobalPlainTextSignature = Me.txtGlobalPlainText.Text
        Me.DataRow.GlobalRTFSignature = Me.rtfGlobalRTF.Rtf
        Me.DataRow.GlobalHTMLSignature = Me.htmGlobalHTML.HtmlText

        ' If an HTML editor reports no content, its signature becomes Nothing instead of whatever
        ' markup the editor returned.
        If Me.htmDefaultHTML.DocumentHasContent = False Then Me.DataRow.DefaultHTMLSignature = Nothing
        If Me.htmGlobalHTML.DocumentHasContent = False Then Me.DataRow.GlobalHTMLSignature = Nothing


        'We need to update the default signatures for all users depending on the users selection.
        Dim br As FENSALIXBrokenRulesList
        Using ts As New FENSALIXTransactionScope()
            br = UpdateDefaultSignatures()
            ' The base save is attempted only if updating the user records produced no broken
            ' rules. Its rules are added to the same list.
            If br.IsAllValid Then br.AddRange(MyBase.StoreChangesIfValid(IgnoreDataConflicts))
            ' The scope is completed only when both steps are valid. Otherwise the list of broken
            ' rules is returned without completing the scope.
            If br.IsAllValid Then ts.Complete()
        End Using
        Return br

    End Function

    ''' <summary>
    ''' If neither copy option is checked, this returns an empty list and touches no user data.
    ''' Otherwise it loads all user rows, changes them, and saves the whole table once.
    ''' </summary>
    Private Function UpdateDefaultSignatures() As FENSALIXBrokenRulesList
        Dim br As New FENSALIXBrokenRulesList
        br.Clear()
        If Me.optCopyToAllUsers.Checked OrElse Me.optCopyToUsersWithNoSignature.Checked Then
            Dim SystemUserTable As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)(Me)
            Dim SystemUserDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(SystemUserTable)

            'Add the columns that are displayed on the Form to the DataView. 
            'In addition add any hidden columns which are needed to create an unambiguous initial SELECT list and/or WHERE condition
            SystemUserDataView.Columns.AddAllColumns(False, False)

            'Populate the data table
            SystemUserTable.TableAdapter.Load(SystemUserTable, SystemUserDataView)

            For Each SystemUserRow As FENSALIX_SystemUserRow In SystemUserTable
                ' Copy-to-all overwrites all three signatures for every user, including setting
                ' plain text to an empty string when the default plain text is empty.
                If Me.optCopyToAllUsers.Checked = True Then
                    SystemUserRow.PlainTextSignature = Me.txtDefaultPlainText.Text
                    If Me.htmDefaultHTML.DocumentHasContent Then
                        ' The HTML value is trimmed only when the editor has content. An empty
                        ' editor stores "".
                        SystemUserRow.HTMLSignature = Me.htmDefaultHTML.HtmlText.Trim
                    Else
                        SystemUserRow.HTMLSignature = ""
                    End If
                    ' The RTF is copied only if its extracted main body text is not blank after
                    ' trimming. Otherwise the user's RTF signature is stored as "".
                    If FENSALIXDocumentLibrary.ExtractMainBodyText(Me.rtfDefaultRTF.Rtf).Trim.Length > 0 Then
                        SystemUserRow.RTFSignature = Me.rtfDefaultRTF.Rtf
                    Else
                        SystemUserRow.RTFSignature = ""
                    End If
                Else
                    ' The other option fills each signature separately. Len gives 0 for both
                    ' Nothing and "", so a null signature and an empty one both count as missing.
                    ' For example, a user with plain text "Regards" and no HTML keeps "Regards"
                    ' but receives the default HTML.
                    If Len(SystemUserRow.PlainTextSignature) = 0 Then SystemUserRow.PlainTextSignature = Me.txtDefaultPlainText.Text
                    If Len(SystemUserRow.HTMLSignature) = 0 Then
                        If Me.htmDefaultHTML.DocumentHasContent Then
                            SystemUserRow.HTMLSignature = Me.htmDefaultHTML.HtmlText.Trim
                        Else
                            SystemUserRow.HTMLSignature = ""
                        End If
                    End If
                    If Len(SystemUserRow.RTFSignature) = 0 Then
                        If FENSALIXDocumentLibrary.ExtractMainBodyText(Me.rtfDefaultRTF.Rtf).Trim.Length > 0 Then
                            SystemUserRow.RTFSignature = Me.rtfDefaultRTF.Rtf
                        Else
                            SystemUserRow.RTFSignature = ""
                        End If
                    End If
                End If
            Next SystemUserRow
            ' A save failure becomes a strict broken rule carrying the exception message.
            ' StoreChangesIfValid then skips the base save and does not complete the scope.
            Try
                SystemUserTable.TableAdapter.Save(SystemUserTable)
            Catch ex As Exception
                br.Add(ex.Message, EnforcementLevel.StrictEnforcement)
            End Try
        End If
        Return br
    End Function

    ''' <summary>
    ''' The plain text and RTF editors are always assigned. An HTML editor is assigned only when the
    ''' stored HTML is neither Nothing nor empty, so in those cases it keeps its current content.
    ''' </summary>
    Private Sub SetFields()

        Me.txtDefaultPlainText.Text = Me.DataRow.DefaultPlainTextSignature
        Me.rtfDefaultRTF.Rtf = Me.DataRow.DefaultRTFSignature
        If Me.DataRow.DefaultHTMLSignature IsNot Nothing Then
            If Me.DataRow.DefaultHTMLSignature.Length > 0 Then Me.htmDefaultHTML.HtmlText = Me.DataRow.DefaultHTMLSignature
        End If

        Me.txtGlobalPlainText.Text = Me.DataRow.GlobalPlainTextSignature
        Me.rtfGlobalRTF.Rtf = Me.DataRow.GlobalRTFSignature
        If Me.DataRow.GlobalHTMLSignature IsNot Nothing Then
            If Me.DataRow.GlobalHTMLSignature.Length > 0 Then Me.htmGlobalHTML.HtmlText = Me.DataRow.GlobalHTMLSignature
        End If
    End Sub

    ''' <summary>
    ''' Each call adds one more subscription for every handler. The only call shown is from
    ''' InitialiseFormForDataRowCore, after the fields have been loaded.
    ''' </summary>
    Public Sub SetEventHandlers()

        AddHandler Me.txtDefaultPlainText.TextChanged, AddressOf Me.Default_EditBox_TextChanged
        AddHandler Me.rtfDefaultRTF.RtfChanged, AddressOf Me.Default_RTF_RtfChanged
        AddHandler Me.htmDefaultHTML.HTMLTextChanged, AddressOf Me.Default_HTML_HTMLTextChanged

        AddHandler Me.txtGlobalPlainText.TextChanged, AddressOf Me.Global_EditBox_TextChanged
        AddHandler Me.rtfGlobalRTF.RtfChanged, AddressOf Me.Global_RTF_RtfChanged
        AddHandler Me.htmGlobalHTML.HTMLTextChanged, AddressOf Me.Global_HTML_HTMLTextChanged

        ' Validated on both HTML editors also sets the edited flag. These handlers are in addition
        ' to the handlers for HTMLTextChanged.
        AddHandler Me.htmGlobalHTML.Validated, AddressOf Me.Global_HTML_HTMLValidated
        AddHandler Me.htmDefaultHTML.Validated, AddressOf Me.Default_HTML_HTMLValidated

    End Sub
End Class
