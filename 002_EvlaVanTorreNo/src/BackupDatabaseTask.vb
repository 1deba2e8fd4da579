Option Explicit On
Option Strict On

Imports System.IO
Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' Takes a full backup of one database to a file, on the server given by Vars.
''' </summary>
Public Class BackupDatabaseTask
	Inherits baseInstallTask

#Region " PRIVATE MEMBERS "
	Protected m_Database As String = ""
	Protected m_BackupTo As String = ""
	
#End Region

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The database to backup
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property Database() As String
		Get
			Return m_Database
		End Get
		Set(value As String)
			m_Database = value
		End Set
	End Property

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The folder the database backup will be copied to
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Property BackupTo() As String
		Get
			Return m_BackupTo
		End Get
		Set(value As String)
			m_BackupTo = value
		End Set
	End Property

	Public Overrides Sub ExecuteTask()
		Dim oSQLBackup As Backup

		oSQLBackup = New Backup()
		' A full database backup; Incremental is False, so it is not differential.
		oSQLBackup.Action = BackupActionType.Database

		'Backup this database
		oSQLBackup.Database = m_Database

		'Create backup file name
		Dim strBakFileName As String = ""
		' For example, database Sales with BackupTo D:\Bak gives D:\Bak\SalesForInstaller.bak.
		strBakFileName = m_Database & "ForInstaller.bak"

		'Add ForInstaller.bak to backup location
		oSQLBackup.Devices.AddDevice(Path.Combine(m_BackupTo, strBakFileName), DeviceType.File)
		oSQLBackup.Incremental = False

		' Overwrites any backup sets already in the file, so each run leaves only the latest
		' backup instead of appending.
		oSQLBackup.Initialize = True
		oSQLBackup.SqlBackup(Vars.Server)
	End Sub
End Class
