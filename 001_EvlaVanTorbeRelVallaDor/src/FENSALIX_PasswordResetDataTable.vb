''' <summary>
''' Runs the forgotten-password flow on the typed FENSALIX_PasswordReset table.
''' MakeRequestToResetUsersPassword checks the username and email address against the stored user.
''' If they match, it saves a random 32-character key with a UTC expiry and emails a link that
''' carries the key. ResetPassword later resolves that key through FindUserRowToBeUpdated and saves
''' the new password only while the key exists and has not expired. It then calls
''' DeleteAllExpiredKeys to remove stale rows, and also the used key on success.
''' </summary>
Public Class FENSALIX_PasswordResetDataTable
     Inherits baseFENSALIX_PasswordResetDataTable

	<Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
	Public Sub New()
		MyBase.New()
	End Sub

	Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
		MyBase.New()
	End Sub

     Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)

     End Sub

#Region " Fields "

	''' <summary>
	''' Minutes a new key stays valid, 60 unless changed, shared by all callers; it only affects
	''' keys created after a change.
	''' </summary>
	Private Shared m_intPasswordResetExpiryMinutes As Integer = 60
	''' <summary>
	''' Created on first use in GenerateRandomPasswordResetCode and then reused for every key.
	''' </summary>
	Private Shared m_SecureRNG As System.Security.Cryptography.RNGCryptoServiceProvider = Nothing
	''' <summary>
	''' Held per thread, so each caller sees only the key from its own request. Cleared at the
	''' start of each request and set only after the reset email was sent.
	''' </summary>
	<ThreadStatic>
	Private Shared m_LastGeneratedResetKey As String = Nothing

#End Region

#Region " Properties "

	Public Shared Property PasswordResetExpiryMinutes() As Integer
		Get
			Return m_intPasswordResetExpiryMinutes
		End Get
		Set(value As Integer)
			' Values are checked against the range 10 to Integer.MaxValue before being stored.
			Call FENSALIXCheck.CheckWithinRange(10L, CLng(Integer.MaxValue), value, NameOf(PasswordResetExpiryMinutes))
			m_intPasswordResetExpiryMinutes = value
		End Set
	End Property

#End Region

#Region " Helper Function "

	''' <summary>
	''' Turns 16 random bytes into 32 uppercase hex characters, which fits the 32-character limit on
	''' PasswordResetID. Because the result is only hex digits, it can be placed in a URL query
	''' without escaping.
	''' </summary>
	Private Shared Function GenerateRandomPasswordResetCode() As String
		Dim abyValues(15) As Byte
		If m_SecureRNG Is Nothing Then
			m_SecureRNG = New System.Security.Cryptography.RNGCryptoServiceProvider()
		End If
		Call m_SecureRNG.GetBytes(abyValues)
		' Convert to Hex
		Dim strbitResult As New System.Text.StringBuilder

		For dwI As Integer = 0 To abyValues.Length - 1
			Dim strHex As String = Hex(abyValues(dwI))
			' Hex drops leading zeros, so a byte of 10 gives "A"; padding it to "0A" keeps every
			' byte at two characters and the key at 32.
			If Len(strHex) = 1 Then
				Call strbitResult.Append("0")
			End If
			Call strbitResult.Append(strHex)
		Next

		Return strbitResult.ToString
	End Function

#End Region

#Region " Public Shared subs "

	Private Shared Function BuildPasswordResetEmail(ByVal BaseURL As String, ByVal RequestingHost As String, ByVal Key As String, ByVal Expiry As Date, ByVal Username As String) As String
		Dim sbResetMessage As New System.Text.StringBuilder
		' The key is appended as a new query string, so BaseURL is expected to have no query of
		' its own.
		Dim strFullURL As String = String.Format("{0}?key={1}", BaseURL, Key)
		Call sbResetMessage.AppendLine("A request has been received to reset your password, details are below:").AppendLine.AppendLine()
		Dim dteNow As Date = FENSALIXDateTimeLibrary.Now
		Call sbResetMessage.Append("Request Date/Time: ").Append(dteNow.ToLongDateString).Append(", ").AppendLine(dteNow.ToLongTimeString)
		If Len(RequestingHost) > 0 Then
			Call sbResetMessage.Append("Requesting Machine: ").AppendLine(RequestingHost)
		End If
		' Expiry arrives in UTC and is shown in the server's local time, which matches the request
		' time taken from FENSALIXDateTimeLibrary.Now.
		Dim dteExpiryLocal As Date = Expiry.ToLocalTime
		Call sbResetMessage.Append("Expires: ").Append(dteExpiryLocal.ToLongDateString).Append(", ").AppendLine(dteExpiryLocal.ToLongTimeString)
		Call sbResetMessage.Append("Username: ").AppendLine(Username)
		Call sbResetMessage.AppendLine.AppendLine()
		Call sbResetMessage.Append("To reset your password please follow the following link: ").AppendLine(strFullURL).AppendLine.AppendLine()
		Call sbResetMessage.AppendLine().AppendLine()
		Call sbResetMessage.AppendLine("If you did not request this reset then please inform your administrator by forwarding this email to them")

		Return sbResetMessage.ToString
	End Function

	Public Shared ReadOnly Property LastGeneratedResetKey() As String
		Get
			Return m_LastGeneratedResetKey
		End Get
	End Property

	''' <summary>
	''' Returns validation and exception messages as broken rules. If no user matches the name, or
	''' the address differs from the stored one, nothing is saved or sent and the list stays empty,
	''' so the result looks the same as a success.
	''' </summary>
	Public Shared Function MakeRequestToResetUsersPassword(ByVal BaseURL As String, ByVal RequestingHost As String, ByVal Username As String, ByVal EmailAddress As String) As FENSALIXBrokenRulesList
		Dim bklReturn As New FENSALIXBrokenRulesList
		' Cleared first, so LastGeneratedResetKey is Nothing whenever this call does not reach a
		' sent email.
		m_LastGeneratedResetKey = Nothing
		Try
			EmailAddress = Trim(EmailAddress)
			If Len(Username) = 0 Then
				Call bklReturn.Add("No username specified", EnforcementLevel.StrictEnforcement)
			End If
			If Len(EmailAddress) = 0 OrElse Not FENSALIXValidationLibrary.IsValidEmailAddress(EmailAddress) Then
				Call bklReturn.Add("No email address specified or the email address is invalid", EnforcementLevel.StrictEnforcement)
			End If
			If Not FENSALIXFeatures.IsMessagingEnabled OrElse Not FENSALIXFeatures.IsMessageEmailEnabled Then
				Call bklReturn.Add("The system is not enabled to send emails so you cannot reset your password as the reset email cannot be sent. Please contact your administrator to reset your password", EnforcementLevel.StrictEnforcement)
			End If
			If bklReturn.IsAllValid Then
				Dim SystemUser As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.FindUserRow(Username, True, Nothing)
				' The trimmed input must equal the stored, trimmed address, ignoring case; the
				' email goes to the stored address, not to the one typed in.
				If SystemUser IsNot Nothing AndAlso Len(SystemUser.EmailAddress) > 0 AndAlso FENSALIXValidationLibrary.IsValidEmailAddress(SystemUser.EmailAddress) AndAlso String.Equals(EmailAddress, Trim(SystemUser.EmailAddress), StringComparison.OrdinalIgnoreCase) Then
					' Build password reset key and persist
					Dim strResetKey As String = GenerateRandomPasswordResetCode()
					Dim dteExpiryUTC As Date = FENSALIXDateTimeLibrary.UtcNow.AddMinutes(PasswordResetExpiryMinutes)
					Dim passwordReset As FENSALIX_PasswordResetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_PasswordResetDataTable)
					Dim prrPasswordReset As FENSALIX_PasswordResetRow = passwordReset.NewRow
					prrPasswordReset.PasswordResetID = strResetKey
					prrPasswordReset.Expiry = dteExpiryUTC
					prrPasswordReset.SystemUserID = SystemUser.SystemUserID.Value
					Call passwordReset.Rows.Add(prrPasswordReset)
					' The row is saved before the email is sent. If sending throws, the key stays
					' stored until it expires, and only the exception message is returned.
					Call passwordReset.TableAdapter.Save(passwordReset)
					' Email the reset link 
					Dim strEmailText As String = BuildPasswordResetEmail(BaseURL, RequestingHost, strResetKey, dteExpiryUTC, SystemUser.UserName)
					Call FENSALIXEmailMessageWriter.SendAdHocEmail(SystemUser.EmailAddress, "Password Reset for " & SystemUser.UserName, strEmailText)
					m_LastGeneratedResetKey = strResetKey
				End If
			End If
		Catch ex As Exception
			Call bklReturn.Add(ex.Message, EnforcementLevel.StrictEnforcement)
		End Try
		Return bklReturn
	End Function

	''' <summary>
	''' Returns Nothing for an unknown key, an expired key or any exception, so callers cannot tell
	''' these cases apart.
	''' </summary>
	Public Shared Function FindUserRowToBeUpdated(ByVal Key As String) As FENSALIX_SystemUserRow
		Dim UserRow As FENSALIX_SystemUserRow
		Try
			Dim PasswordReset As FENSALIX_PasswordResetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_PasswordResetDataTable)
			Dim dvTable As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(PasswordReset)
			Call dvTable.Columns.AddAllColumns()
			Call dvTable.Filters.SetColumnFilter(PasswordReset.PasswordResetIDColumn, Key)
			Call PasswordReset.TableAdapter.Load(PasswordReset, dvTable)
			' Count is converted to Boolean, so any nonzero count means the key was found.
			If PasswordReset.Count Then
				' An expiry equal to the current UTC time still counts as valid here, while
				' DeleteAllExpiredKeys removes it.
				If FENSALIXDateTimeLibrary.UtcNow > PasswordReset(0).Expiry Then
					UserRow = Nothing
				Else
					' Still within expiry
					UserRow = FENSALIX_SystemUserDataTable.FindUserRow(CType(PasswordReset(0).SystemUserID, Guid))
				End If
			Else
				UserRow = Nothing
			End If
		Catch ex As Exception
			UserRow = Nothing
		End Try
		Return UserRow
	End Function

	Public Shared Sub DeleteAllExpiredKeys()
		DeleteAllExpiredKeys(Nothing)
	End Sub

	''' <summary>
	''' Deletes rows whose Expiry is at or before now, OR the row with AlsoDeleteKey when one is
	''' given. Errors are discarded, so cleanup never changes a caller's result.
	''' </summary>
	Public Shared Sub DeleteAllExpiredKeys(ByVal AlsoDeleteKey As String)
		Try
			Dim PasswordReset As FENSALIX_PasswordResetDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_PasswordResetDataTable)
			Dim dvTable As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(PasswordReset)
			Call dvTable.Filters.AddRow(LogicAndOr.[And], PasswordReset.ExpiryColumn, FilterOperator.OperatorLessThanOrEquals, FENSALIXDateTimeLibrary.UtcNow, False)
			If Len(AlsoDeleteKey) > 0 Then
				Call dvTable.Filters.AddRow(LogicAndOr.Or, PasswordReset.PasswordResetIDColumn, FilterOperator.OperatorEquals, AlsoDeleteKey, False)
			End If
			Call PasswordReset.TableAdapter.Delete(PasswordReset, dvTable)
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' On success, the used key is deleted together with expired ones. On failure, only expired
	''' keys go, so a valid key can be tried again until it expires.
	''' </summary>
	Public Shared Function ResetPassword(ByVal Key As String, ByVal NewPassword As String) As FENSALIXBrokenRulesList
		Dim bklReturn As New FENSALIXBrokenRulesList
		Dim rowUser As FENSALIX_SystemUserRow = FindUserRowToBeUpdated(Key)
		Try
			If rowUser IsNot Nothing Then
				Call bklReturn.AddRange(FENSALIX_SystemUserDataTable.SaveUserPassword(rowUser.UserName, NewPassword, False))
			Else
				Call bklReturn.Add("The password reset link is not valid or has expired", EnforcementLevel.StrictEnforcement)
			End If
		Catch ex As Exception
			Call bklReturn.Add(ex.Message, EnforcementLevel.StrictEnforcement)
		End Try
		If bklReturn.IsAllValid Then
			Call DeleteAllExpiredKeys(Key)
		Else
			Call DeleteAllExpiredKeys()
		End If
		Return bklReturn
	End Function

#End Region

  End Class
