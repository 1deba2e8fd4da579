Imports Microsoft.Win32

#Region "RegisterFileTypeTask.vb"

Public Class RegisterFileTypeTask
    Inherits baseInstallTask

    ''' <summary>
    ''' Pointer parameters are declared as Int32 and only ever receive 0.
    ''' </summary>
    Declare Sub SHChangeNotify Lib "shell32.dll" (ByVal wEventId As Int32, ByVal uFlags As Int32, ByVal dwItem1 As Int32, ByVal dwItem2 As Int32)

    ''' <summary>
    ''' SHCNE_ASSOCCHANGED is sent with SHCNF_IDLIST and both items 0, the form the shell
    ''' expects for an association change.
    ''' </summary>
    Const SHCNE_ASSOCCHANGED As Int32 = &H8000000
    Const SHCNF_IDLIST As Int32 = 0

#Region " Member Variables "

    Protected m_FileExtension As String = ""
    Protected m_ClassName As String = ""
    Protected m_PathToEXE As String = ""

#End Region

#Region " Public Properties "


    Public Property FileExtension() As String
        Get
            Return (Me.m_FileExtension)
        End Get
        Set(ByVal Value As String)
            m_FileExtension = Value
        End Set
    End Property

    Public Property ClassName() As String
        Get
            Return (Me.m_ClassName)
        End Get
        Set(ByVal Value As String)
            m_ClassName = Value
        End Set
    End Property

    Public Property PathToEXE() As String
        Get
            Return (Me.m_PathToEXE)
        End Get
        Set(ByVal Value As String)
            m_PathToEXE = Value
        End Set
    End Property

#End Region

#Region " Public Methods "


    Public Overrides Sub ExecuteTask()
        ' CreateSubKey opens the key if it already exists. Re-running therefore overwrites the
        ' default value, which maps the extension to ClassName.
        Dim rk As RegistryKey = Registry.ClassesRoot.CreateSubKey(m_FileExtension)
        rk.SetValue("", m_ClassName)
        rk.Close()

        rk.Dispose()

        ' create and open the key for the new class type
        Dim kFileType As RegistryKey = Registry.ClassesRoot.CreateSubKey(m_ClassName)

        ' create subkey for associated action and set the key value as the path to your file
        Dim kCommand As RegistryKey = kFileType.CreateSubKey("Shell\Open\Command")
        ' Both the EXE path and %1 are quoted, so paths with spaces reach the program as one
        ' argument each.
        kCommand.SetValue("", """" & m_PathToEXE & """ ""%1""")
        kCommand.Close()


        kCommand.Dispose()

        kFileType.Close()

        kFileType.Dispose()


        'Write to registery incase the Classes Root is not in HKLM
        Dim kLMSoftware As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Classes\Applications\" & System.IO.Path.GetFileName(m_PathToEXE) & "\Shell\Open\Command")
        kLMSoftware.SetValue("", """" & m_PathToEXE & """ ""%1""")
        kLMSoftware.Close()


        kLMSoftware.Dispose()


        ' tell the system shell that the file associations have changed
        SHChangeNotify(SHCNE_ASSOCCHANGED, SHCNF_IDLIST, 0, 0)

    End Sub

#End Region

End Class

#End Region
