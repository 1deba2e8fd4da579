' Edits one file record, letting a new record be stored in the database, in an AWS S3 bucket or as
' a link to its path, and showing an existing record with the list of records that reference the
' file. The constructor wires an open command and the storage tooltips.
' InitialiseFormForDataRowCore then splits on FormDataMode to set the controls, calls the base
' initialiser, and ends with LoadReferences, which either fills the references grid or seeds
' defaults on a new row. The storage radio buttons decide which input is enabled, and ValidateForm
' and SaveDataSetChanges both read them to check and complete an added row before the base save.
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXFileDetailsForm
	Inherits CCCbaseDetailsForm(Of FENSALIX_FileRow, FENSALIXDataSet)

#Region "Utility routines for Browser Controls OnInit"
	''Gets the row in focus. Safely handle strongly typed rows.
	Public Overloads ReadOnly Property DataRow() As FENSALIX_FileRow
		Get
			Return MyBase.DataRow
		End Get
	End Property

#End Region

	''' <summary>
	''' Kept in a field so the new-record path can append the AWS validation messages to this base
	''' text.
	''' </summary>
	Dim m_AWSTooltip As String = "Store a copy of the file In an AWS S3 bucket."
	Public Sub New()
		MyBase.New()
		InitializeComponent()

		' The command is created through the object factory with this form, registered in the
		' command list, bound to the button, and only then is the button placed on the toolbar.
		Dim cmd As FENSALIXOpenFileFromDetailsFormCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXOpenFileFromDetailsFormCommand)(Me)
		GetCommands(False).EnsureCommandIsAdded(cmd)
		Me.btnCmdOpen.Command = cmd
		Me.DetailsToolbar.AddCustomButtons(btnCmdOpen)

		FensalixTooltipAWS.Tooltip = m_AWSTooltip
		FensalixTooltipDatabase.Tooltip = "Store a copy of the file in the Database. (Holds the zipped file in the _FENSALIX_File.File field)"
		FensalixTooltipLinkOnly.Tooltip = "Just store a Link (the full path) to the file."

	End Sub

	Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
		' Existing records cannot be re-browsed or have their storage changed, and the radio
		' buttons only mirror the stored type.
		If Me.FormDataMode <> BrivaBex.FormDataMode.NewRecord Then
			Me.btnBrowse.Enabled = False
			Me.grpShow.Enabled = False


			' Fields are made read-only whatever MakeFieldsReadOnly was passed, and the base runs
			' before the radio buttons are set from the row.
			MyBase.InitialiseFormForDataRowCore(Row, True)

			Select Case DataRow.FileStorageType
				Case FileStorageType.AWSBucket
					Me.optAWSBucket.Checked = True
				Case FileStorageType.Database
					Me.optDatabase.Checked = True
				Case FileStorageType.LinkOnly
					Me.optLinkOnly.Checked = True
				' A storage type outside the three known values shows as Database.
				Case Else
					Me.optDatabase.Checked = True
			End Select

		Else
			'' Check if AWS is available.
			Dim oAWSBrokenRulesList As FENSALIXBrokenRulesList = CCCAWSFileLibrary.GetInstance.IsAWSEnabledValidation
			' The AWS option is enabled only when every AWS settings rule passes; otherwise the
			' tooltip lists the broken rules.
			Me.optAWSBucket.Enabled = oAWSBrokenRulesList.IsAllValid
			If Not (oAWSBrokenRulesList.IsAllValid) Then
				FensalixTooltipAWS.Tooltip = m_AWSTooltip & vbCrLf & "AWS System settings are not correct:" & vbCrLf & oAWSBrokenRulesList.GetBrokenRulesText
			End If
			Me.grpCompression.Enabled = False
			Me.fldFileSize.Enabled = False
			Me.btnBrowse.Enabled = True

			MyBase.InitialiseFormForDataRowCore(Row, False)

		End If

		' The URL field starts disabled in both modes; for a new record
		' optFileStorageType_CheckedChanged re-enables it when link-only is chosen.
		Me.fldURL.Enabled = False
		Me.fldURL.EnableFindButtonIfAppropriate()

		Me.LoadReferences()

	End Sub
	Private Sub fldURL_FindButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles fldURL.FindButtonClicked
		Using OpenDialog As New OpenFileDialog
			OpenDialog.CheckFileExists = True
			OpenDialog.CheckPathExists = True
			OpenDialog.Multiselect = False
			OpenDialog.Title = "Select a new location for the file..."
			' The dialog opens in the folder of the current URL, and its filter offers files with
			' the original name first, then all files.
			OpenDialog.InitialDirectory = System.IO.Path.GetDirectoryName(Me.DataRow.URL)
			OpenDialog.Filter = DataRow.OriginalFileName & "|" & DataRow.OriginalFileName & "|All Files (*.*)|*.*"
			If OpenDialog.ShowDialog(Me) = DialogResult.OK Then
				Try
					Dim newFileName As String = OpenDialog.FileName
					' A picked file is accepted only if IsOkToAddLinkedFile approves it, and its
					' UNC path then goes into both the URL and the file name fields.
					If FENSALIXFileLibrary.IsOkToAddLinkedFile(newFileName, fldURL) Then
						Dim newURL As String = FENSALIXEnvironmentLibrary.GetUNCPathForFile(newFileName)
						Me.fldURL.Value = newURL
						Me.fldFileName.Value = newURL
					End If
				Catch ex As Exception
					' When optimising for debugging the exception propagates; otherwise it is
					' shown against fldURL.
					If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then Throw
					FENSALIXMessagePresentation.ShowExceptionMessage(ex, Me, fldURL)
				End Try
			End If
		End Using
	End Sub
	Protected Friend Overrides Function ValidateForm() As FENSALIXBrokenRulesList
		Dim result As FENSALIXBrokenRulesList = MyBase.ValidateForm
		If Me.FormDataMode = BrivaBex.FormDataMode.NewRecord Then
			' Only new records need a file name, unless link-only is chosen; Database with an
			' empty name adds a strict-enforcement broken rule.
			If String.IsNullOrEmpty(Convert.ToString(Me.fldFileName.Value)) AndAlso Not Me.optLinkOnly.Checked Then
				result.Add(String.Format("File name is required."), VallaDor.EnforcementLevel.StrictEnforcement)
			End If
		End If
		Return result
	End Function
	''Dirty way to cover a hole in the FENSALIX_File Forms.
	Protected Overrides Sub SaveDataSetChanges(ByVal IgnoreDataConflicts As Boolean)

		With DataRow
			' Only added rows are completed here; rows already saved go to the base save
			' unchanged.
			If .RowState = DataRowState.Added Then

				'Set Properties from calling form
				If FENSALIXBlankLibrary.IsBlank(.FilePathUploadedFrom) Then .FilePathUploadedFrom = .OriginalFileName
				' With no upload path, the original name serves as the path, and the name is then
				' cut to its last segment, so C:\a\b.txt gives b.txt.
				.OriginalFileName = System.IO.Path.GetFileName(.FilePathUploadedFrom)

				If Me.optDatabase.Checked Then
					.FileStorageType = FileStorageType.Database
					.SetFileData()
				ElseIf Me.optAWSBucket.Checked Then
					.FileStorageType = FileStorageType.AWSBucket
					' The bucket settings are copied from the AWS library instance onto the row at
					' save time.
					.AWSBucket = CCCAWSFileLibrary.GetInstance.BucketName
					.AWSBucketRegion = CCCAWSFileLibrary.GetInstance.BucketRegion.SystemName
					.AWSBucketAccessKey = CCCAWSFileLibrary.GetInstance.AccessKey.ToString
					.AWSBucketSecretKey = CCCAWSFileLibrary.GetInstance.SecretKey.ToString
				ElseIf Me.optLinkOnly.Checked Then
					.FileStorageType = FileStorageType.LinkOnly
				End If

			End If
		End With
		' Runs after the row fields are filled, so the base save stores the completed row.
		MyBase.SaveDataSetChanges(IgnoreDataConflicts)
	End Sub

	Public Overrides Sub AddColumnsForLoadingRowToEdit(ByVal v As Global.EvlaVan.TorbeRel.VallaDor.FENSALIXDataViewDataSet, ByVal SelectedRow As FENSALIXDataRow)
		MyBase.AddColumnsForLoadingRowToEdit(v, SelectedRow)
		' Drops the File column, which the tooltip says holds the zipped file, from the columns
		' loaded for editing when it is present.
		Dim oFileContents As FENSALIX_DataView_ColumnRow = v.Columns.FindByDataViewColumnName("File")
		If Not (oFileContents Is Nothing) Then
			v.Columns.RemoveRow(oFileContents)
		End If

	End Sub

	Private Sub optFileStorageType_CheckedChanged(sender As Object, e As EventArgs) Handles optLinkOnly.CheckedChanged, optAWSBucket.CheckedChanged, optDatabase.CheckedChanged
		Dim optSender As FENSALIXRadioButton = DirectCast(sender, FENSALIXRadioButton)
		' Unchecking also raises CheckedChanged, so acting only for the button that became checked
		' handles each switch once.
		If Me.FormDataMode = FormDataMode.NewRecord Then
			If optSender.Checked Then
				If Me.optLinkOnly.Checked Then
					Me.fldURL.Enabled = True
					Me.fldURL.btnFind.Enabled = True
					Me.fldFileName.Enabled = False
					Me.btnBrowse.Enabled = False
				Else
					Me.fldURL.Enabled = False
					Me.fldFileName.Enabled = True
					Me.btnBrowse.Enabled = True
				End If
			End If
		End If

	End Sub
	Public Sub LoadReferences()
		If Me.FormDataMode <> BrivaBex.FormDataMode.NewRecord AndAlso DataRow IsNot Nothing Then
			' Shows the references filtered to this FileID, newest date first, then by linked-to
			' and description, and returns early.
			If DataRow.FileID.HasValue Then
				Dim Temp_FileID As Guid = DataRow.FileID.Value
				Dim dtReferences As FENSALIX_vReferencedFilesDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_vReferencedFilesDataTable)(Me)
				Dim oDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtReferences)
				With oDataView
					.Columns.EnsureColumnsAreSelected(True, False, _
					dtReferences.LinkedToColumn, _
					dtReferences.LinkedToDescriptionColumn, _
					dtReferences._DateColumn)
					.SortOrders.SetColumnSortOrder(SortDirection.Descending, dtReferences._DateColumn)
					.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dtReferences.LinkedToColumn)
					.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dtReferences.LinkedToDescriptionColumn)
					.Filters.SetColumnFilter(dtReferences.FileIDColumn, Temp_FileID)
				End With

				Me.grdReferences.SetDataSource(dtReferences, oDataView)
				Me.grdReferences.Visible = True
				Me.lblNoReferencesLoaded.Visible = False
				Return
			End If
		End If

		' Reached for a new record, or for an existing row with no FileID or no row; new records
		' get zero sizes, false flags, the current time and the current user.
		If Me.FormDataMode = BrivaBex.FormDataMode.NewRecord Then
			DataRow.Size = 0
			DataRow.CreatedDate = Date.Now
			DataRow.IsLibraryFile = False
			DataRow.IsCompressed = False
			DataRow.IsSystemFile = False
			DataRow.OriginalSize = 0
			DataRow.FileCreatedBy = "Test"
			DataRow.CreatedBy = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
		Else
			Me.grdReferences.Visible = False
			Me.lblNoReferencesLoaded.Visible = True
		End If

	End Sub

	Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
		Dim result As DialogResult = Me.OpenFileDialog1.ShowDialog

		If result = DialogResult.OK Then
			Dim sbFileList As New System.Text.StringBuilder
			' Each selected name overwrites fldFileName, so the last one stays, while sbFileList
			' collects them quoted and joined by semicolons.
			For Each oFileName As String In OpenFileDialog1.FileNames
				If sbFileList.Length > 0 Then
					sbFileList.Append(";")
				End If
				sbFileList.Append("""")
				Me.fldFileName.Value = oFileName.ToString
				sbFileList.Append(oFileName)
				sbFileList.Append("""")
			Next
			UpdateDefaultCaption()
		End If
	End Sub

	Private Sub UpdateDefaultCaption()
	End Sub

   End Class
