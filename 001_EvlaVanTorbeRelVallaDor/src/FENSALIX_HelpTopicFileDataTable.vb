''' <summary>
''' Extends the generated help topic file table with default values for new rows, file and path
''' helpers, and a soft delete. The public constructor is marked obsolete in favor of
''' FENSALIXObjectFactory. GetFileExtention also supplies the extension for the row's GetFileName.
''' MarkRowAsDeleted flags a row in memory and then saves the flag through a freshly loaded copy.
''' </summary>
Public Class FENSALIX_HelpTopicFileDataTable
	Inherits baseFENSALIX_HelpTopicFileDataTable


	''' <summary>
	''' The protected overload below builds the same table without the obsolete warning. Its Boolean
	''' is never read.
	''' </summary>
	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")> _
	Public Sub New()
		MyBase.New()
	End Sub

	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub

	Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
		MyBase.JustBuiltSelectCommandText(CommandText)
	End Sub

	''' <summary>
	''' New rows start with IsCompressed, IsCAF and IsDeleted set to False and IsFixed copied from
	''' FENSALIX_HelpTopicDataTable.AllowEditSystemHelp. The audit fields come from
	''' GetCurrentUserName() and FENSALIXDateTimeLibrary.Now().
	''' </summary>
	Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_HelpTopicFileRow)
		With Row
			.IsCompressed = False
			.LastModifiedBy = GetCurrentUserName()
			.LastModifiedDate = FENSALIXDateTimeLibrary.Now()
			.IsCAF = False
			.IsFixed = FENSALIX_HelpTopicDataTable.AllowEditSystemHelp
			.IsDeleted = False
		End With
	End Sub


	''' <summary>
	''' Reads the whole file into memory. A missing path and any read error both surface as
	''' FENSALIXBusinessException. File.Exists also returns False when the path cannot be
	''' checked, so that case reports "does not exist".
	''' </summary>
	Public Function GetFileBites(ByVal FileNameAndPath As String) As Byte()
		Dim fi As System.IO.FileInfo
		Dim ToReturn() As Byte

		FENSALIXCheck.CheckNotBlank(FileNameAndPath, "FileNameAndPath")
		If System.IO.File.Exists(FileNameAndPath) = False Then
			Throw New FENSALIXBusinessException("The specified file name and path '" & FileNameAndPath & "' does not exist.")
		Else
			fi = New System.IO.FileInfo(FileNameAndPath)
		End If
		Try
			ToReturn = System.IO.File.ReadAllBytes(FileNameAndPath)
		Catch ex As Exception
			Throw New FENSALIXBusinessException("Could not read from the specified file name and path '" & FileNameAndPath & "'.", ex)
		End Try
		Return ToReturn
	End Function

	''' <summary>
	''' Returns the last three characters, with a dot prepended if requested, so "logo.png" gives
	''' "png" or ".png". Null or empty input gives an empty string because Len treats Nothing as
	''' zero.
	''' </summary>
	Public Shared Function GetFileExtention(ByVal OriginalFileName As String, ByVal IncludeDot As Boolean) As String
		Dim ToReturn As String

		If Len(OriginalFileName) > 0 Then
			ToReturn = OriginalFileName.Substring(OriginalFileName.Length - 3, 3)
			If IncludeDot Then
				ToReturn = "." + ToReturn
			End If
		Else
			ToReturn = ""
		End If
		Return ToReturn
	End Function

	Private Function GetFilePathForCacheData(ByVal item As FENSALIX_HelpTopicFileRow) As String
		Return item.OriginalFileName
	End Function


       ''' <summary>
       ''' Trims the text, then adds "about:" unless it already starts with "about:" or "file:" in
       ''' any letter case. For example, " img/a.png " becomes "about:img/a.png". Strings.Trim turns
       ''' Nothing into an empty string, so the result is "about:".
       ''' </summary>
       Public Shared Function EnsurePathStartsAboutOrFile(strPath As String) As String
           strPath = Trim(strPath)
           If strPath.StartsWith("about:", StringComparison.OrdinalIgnoreCase) = False AndAlso strPath.StartsWith("file:", StringComparison.OrdinalIgnoreCase) = False Then
               strPath = "about:" + strPath
           End If
           Return strPath
       End Function


       ''' <summary>
       ''' The "about:" prefix lets schemeless text parse as a Uri. If a file Uri is required and
       ''' the first parse is not one, every "about:" is removed, ignoring case, and the remaining
       ''' text is parsed again.
       ''' </summary>
       Public Shared Function GetURIFromImageSRCTag(strPath As String, blnRequireURIIsFileToBeTrue As Boolean) As System.Uri
           Dim urlResults As System.Uri

           strPath = EnsurePathStartsAboutOrFile(strPath)
           urlResults = New System.Uri(strPath)
           If blnRequireURIIsFileToBeTrue AndAlso urlResults.IsFile = False Then
               strPath = Strings.Replace(strPath, "about:", "", , , CompareMethod.Text)
               urlResults = New System.Uri(strPath)
           End If
           Return urlResults
       End Function

       ''' <summary>
       ''' Flags the passed row and accepts the change so it is not left pending. It then loads a
       ''' separate copy by HelpTopicFileID and saves the flag there, but only when exactly one row
       ''' loads; a missing ID saves nothing.
       ''' </summary>
       Public Sub MarkRowAsDeleted(ByVal Row As FENSALIX_HelpTopicFileRow)
           Row.IsDeleted = True
           Row.AcceptChanges()

           Dim fileDT As FENSALIX_HelpTopicFileDataTable
           fileDT = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicFileDataTable)(Me)
           Dim fileDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewForSinglePrimaryKey(fileDT, Row.HelpTopicFileID)
           fileDT.TableAdapter.Load(fileDT, fileDV)
           If fileDT.Count = 1 Then
               fileDT.Item(0).IsDeleted = True
               fileDT.TableAdapter.Save(fileDT)
           End If

       End Sub

   End Class
