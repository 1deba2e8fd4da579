Imports System.Configuration
Imports System.Text
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Reflection


Public Class FENSALIXSettingsProvider
    Inherits SettingsProvider

    Private Class SettingToGet
        Public Property [Property] As SettingsProperty
        Public Property ContextKey As String
        Public Property SettingName As String
        Public Property Ignore As Boolean
        Public Property SettingUserName As String
    End Class

    Private Shared m_clnContextKeys As New Dictionary(Of String, String) 'This is a dictionary of the encoded Context items. Used as cache so we do not have to decode again later

    Private m_LocalProvider As LocalFileSettingsProvider = Nothing

    Public Overrides Sub Initialize(name As String, config As NameValueCollection)
        MyBase.Initialize(Me.ApplicationName, config)
    End Sub


    Public Overrides Property ApplicationName As String
        Get
            Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
        End Get
        Set(value As String)
            'nothing here
        End Set
    End Property

    Private Function GetContextEnumeratedString(context As SettingsContext) As String

        'This function enumerates the items within the context. While there should only be one object within the context ("UserScoped") we enumerate all of them to be safe.
        'IMPORTANT: If hte context object change then every single setting we save would be considered a new setting so be very very very careful if this is ever changed
        Dim sbContext As New Text.StringBuilder 'for holding all the details of the context object

        'get information in Context object as a string. e.g. User Scoped etc.
        For Each objKV As DictionaryEntry In context
            Dim strKey As String = ""
            If objKV.Key IsNot Nothing Then
                strKey = objKV.Key.ToString
            End If
            Dim strValue As String = ""
            If objKV.Value IsNot Nothing Then
                strValue = objKV.Value.ToString
            End If
            If Len(strKey) > 0 AndAlso Len(strValue) > 0 Then
                If sbContext.Length > 0 Then
                    sbContext.Append(",")
                End If
                sbContext.Append(strKey).Append("=").Append(strValue)
            End If
        Next

        If sbContext.Length > 0 Then
            'Return the Config object as a string
            Return sbContext.ToString
        Else
            Return "Null"
        End If
    End Function

    Private Function ComputeContextKeyFromContextEnumeratedString(ContextEnumeratedString As String) As String

        'Compute an MD5 hash value for the context string
        Dim hashBytes() As Byte
        Using md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()
            md5.Initialize()
            hashBytes = md5.ComputeHash(Encoding.ASCII.GetBytes(ContextEnumeratedString))
        End Using

        'Create the context key
        Dim sbFileName As New StringBuilder

        Dim strFileName As String


        'generate the hash 
        For Each bytCharacterCode As Byte In hashBytes
            strFileName = Hex(bytCharacterCode)
            If Len(strFileName) = 0 Then
                sbFileName.Append("00")
            ElseIf Len(strFileName) = 1 Then
                sbFileName.Append("0")
            End If
            sbFileName.Append(strFileName)
        Next

        Return sbFileName.ToString

    End Function

    Private Function GetContextKey(context As SettingsContext) As String

        'Get the Enumerated String
        Dim strContextEnumeratedString As String = GetContextEnumeratedString(context)

        'Check if key exists in cache. If it does return that. Otherwise continue
        If m_clnContextKeys.ContainsKey(strContextEnumeratedString) Then
            Return m_clnContextKeys(strContextEnumeratedString)
        End If

        'Caclulate Context Key
        Dim strContextKey As String = ComputeContextKeyFromContextEnumeratedString(strContextEnumeratedString)

        'Add to Cache
        m_clnContextKeys.Add(strContextEnumeratedString, strContextKey)

        'Return the context Key
        Return strContextKey
    End Function

    Private ReadOnly Property Username As String
        Get
            Dim UserCompany As String = Environment.UserDomainName
            Dim AccountName As String = Environment.UserName

            If Len(AccountName) = 0 Then
                Return Nothing
            End If
            If Len(UserCompany) > 0 Then
                Return UserCompany & "\" & AccountName
            Else
                Return AccountName
            End If
        End Get
    End Property

    Private Function CreateSettingsPropertyValue(SettingToGet As SettingToGet) As SettingsPropertyValue

        With SettingToGet

            Dim DefaultValuePropertyValue As New SettingsPropertyValue(.Property)
            Dim XMLDefault = .SettingName & "V"
            DefaultValuePropertyValue.SerializedValue = XMLDefault
            DefaultValuePropertyValue.PropertyValue = XMLDefault
            DefaultValuePropertyValue.Deserialized = True
            DefaultValuePropertyValue.IsDirty = False
            Return DefaultValuePropertyValue

        End With

    End Function

    ''' <summary>
    ''' GetPropertyValues
    ''' Loads the settings of the current user and context from the database.
    ''' </summary>
    ''' <param name="context"></param>
    ''' <param name="collection"></param>
    ''' <returns></returns>
    Public Overrides Function GetPropertyValues(context As System.Configuration.SettingsContext, collection As System.Configuration.SettingsPropertyCollection) As System.Configuration.SettingsPropertyValueCollection
        Dim clnSettingsToGet As New List(Of SettingToGet)

        FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
        Dim CurrentUserName As String = Username

        For Each loopURS As SettingsProperty In collection

            Dim IsUserScoped As Boolean = False
            If loopURS.Attributes(GetType(UserScopedSettingAttribute)) IsNot Nothing Then
                IsUserScoped = True
            End If

            Dim loopSettingToGet As New SettingToGet
            loopSettingToGet.Property = loopURS
            loopSettingToGet.ContextKey = GetContextKey(context)
            loopSettingToGet.SettingName = loopURS.Name
            loopSettingToGet.Ignore = False
            If IsUserScoped Then 'Important. URS settings are saved to the user profile
                If Len(CurrentUserName) = 0 Then
                    loopSettingToGet.Ignore = True
                    loopSettingToGet.SettingUserName = Nothing
                Else
                    loopSettingToGet.SettingUserName = CurrentUserName
                End If
            Else
                loopSettingToGet.SettingUserName = Nothing 'The setting is shared across all accounts
            End If
            clnSettingsToGet.Add(loopSettingToGet)
        Next

        'Hit the database and load all settings in the Collection
        Dim clnContextKeys As New List(Of String)

        For Each loopItem As SettingToGet In clnSettingsToGet
            If Not clnContextKeys.Contains(loopItem.ContextKey) Then
                clnContextKeys.Add(loopItem.ContextKey)
            End If
        Next

        FENSALIX_SettingDataTable.LoadSettingsForUserAndContext(CurrentUserName, clnContextKeys.ToArray())

        'Confirm values and assign propertyvalue output
        Dim clnSPVout As New SettingsPropertyValueCollection
        For Each loopURS In clnSettingsToGet

            Dim spv = CreateSettingsPropertyValue(loopURS)
            clnSPVout.Add(spv)
        Next
        Return clnSPVout
    End Function

    Public Overrides Sub SetPropertyValues(context As System.Configuration.SettingsContext, collection As System.Configuration.SettingsPropertyValueCollection)
        Throw New NotImplementedException
    End Sub
End Class
