' Provides a base data library that lazily creates an SQL language writer, a data object factory
' and a data command library, each made by the object factory with this instance passed in.
' Connection info given to SetDBInfo is pushed into any helper that already exists. Every property
' read also reapplies it, so calling SetDBInfo before or after a helper's first use gives the same
' result. User props come from an explicit value or from the shared holder, and the SQL writer
' gets them again on each read.
Namespace DataAccess
    Public Class CCCbaseDataLibrary(Of T As {IDisposable, New})
        Inherits CCCbaseSharedReplaceableLibrary(Of T)
        Implements ICCCUserProps

#Region "Constructors"

        ''' <summary>
        ''' Defaults UseAsLocalInstance to False and hands it to the base class constructor.
        ''' </summary>
        Public Sub New()
            Me.New(False)
        End Sub

        Public Sub New(UseAsLocalInstance As Boolean)
            MyBase.New(UseAsLocalInstance)
        End Sub

#End Region

#Region "DB Specific Behaviors"

        Private m_DBInfo As FENSALIXDatabaseConnectInfo
        ''' <summary>
        ''' Helpers not yet created are skipped here. Their getters pick up m_DBInfo when they are
        ''' first read.
        ''' </summary>
        Public Sub SetDBInfo(ByVal DBInfo As FENSALIXDatabaseConnectInfo)
            m_DBInfo = DBInfo
            If m_SQLLanguageWriter IsNot Nothing Then m_SQLLanguageWriter.SetDBInfo(m_DBInfo)
            If m_DataObjectFactory IsNot Nothing Then m_DataObjectFactory.SetDBInfo(m_DBInfo)
            If m_DataCommandLibrary IsNot Nothing Then m_DataCommandLibrary.SetDBInfo(m_DBInfo)
        End Sub

#Region "SQL Language"

        Private m_SQLLanguageWriter As CCCSQLLanguageWriter

        ''' <summary>
        ''' Each read copies the current connection info (when set) and the resolved UserProps onto
        ''' the cached writer. A later change to either one therefore reaches the writer on its next
        ''' read.
        ''' </summary>
        Public Overridable ReadOnly Property SQLLanguageWriter() As CCCSQLLanguageWriter
            Get
                If m_SQLLanguageWriter Is Nothing Then
                    m_SQLLanguageWriter = CreateSQLLanguageWriter()
                End If
                If m_DBInfo IsNot Nothing Then m_SQLLanguageWriter.SetDBInfo(m_DBInfo)
                m_SQLLanguageWriter.UserProps = UserProps
                Return m_SQLLanguageWriter
            End Get
        End Property

        ''' <summary>
        ''' Overridable creation hook. It runs once, on the first read of SQLLanguageWriter, and a
        ''' subclass can return a derived writer here.
        ''' </summary>
        Protected Overridable Function CreateSQLLanguageWriter() As CCCSQLLanguageWriter
            Return FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter)(Me)
        End Function

#End Region

#Region "Data Object Factory"
        Private m_DataObjectFactory As FENSALIXDataObjectFactory
        ''' <summary>
        ''' Created on first read and then reused. When connection info is set, it is reapplied on
        ''' every read.
        ''' </summary>
        Protected ReadOnly Property DataObjectFactory As FENSALIXDataObjectFactory
            Get
                If m_DataObjectFactory Is Nothing Then
                    m_DataObjectFactory = CreateDataObjectFactory()
                End If
                If m_DBInfo IsNot Nothing Then m_DataObjectFactory.SetDBInfo(m_DBInfo)
                Return m_DataObjectFactory
            End Get
        End Property

        Protected Overridable Function CreateDataObjectFactory() As FENSALIXDataObjectFactory
            Return FENSALIXObjectFactory.CreateObject(Of FENSALIXDataObjectFactory)(Me)
        End Function
#End Region

#Region "Data Command Library"

        Private m_DataCommandLibrary As FENSALIXDataCommandLibrary
        ''' <summary>
        ''' Same lazy pattern as DataObjectFactory. The instance is created once and gets m_DBInfo
        ''' on each read whenever that field is not Nothing.
        ''' </summary>
        Public ReadOnly Property DataCommandLibrary As FENSALIXDataCommandLibrary
            Get
                If m_DataCommandLibrary Is Nothing Then
                    m_DataCommandLibrary = CreateDataCommandLibrary()
                End If
                If m_DBInfo IsNot Nothing Then m_DataCommandLibrary.SetDBInfo(m_DBInfo)
                Return m_DataCommandLibrary
            End Get
        End Property

        Protected Overridable Function CreateDataCommandLibrary() As FENSALIXDataCommandLibrary
            Return FENSALIXObjectFactory.CreateObject(Of FENSALIXDataCommandLibrary)(Me)
        End Function

#End Region

#End Region


        Private m_UserProps As FENSALIXUserProps
        ''' <summary>
        ''' An explicitly set value wins. Otherwise this falls back to
        ''' FENSALIXUserPropsHolder.CurrentUserProps, and it returns Nothing when neither is set.
        ''' </summary>
        Public Property UserProps As FENSALIXUserProps Implements ICCCUserProps.UserProps
            Get
                Dim RetVal As FENSALIXUserProps = Nothing
                If m_UserProps IsNot Nothing Then
                    RetVal = m_UserProps
                End If
                If RetVal Is Nothing AndAlso FENSALIXUserPropsHolder.CurrentUserProps IsNot Nothing Then
                    RetVal = FENSALIXUserPropsHolder.CurrentUserProps
                End If
                Return RetVal
            End Get
            Set(value As FENSALIXUserProps)
                ' Assigning Nothing clears the explicit value, so the getter goes back to the
                ' holder's current props.
                m_UserProps = value
            End Set
        End Property

        ''' <summary>
        ''' Passes the resolved UserProps, which may come from the shared holder or be Nothing, to
        ''' the authentication library.
        ''' </summary>
        Public ReadOnly Property GetCurrentUserName As String
            Get
                Return FENSALIXAuthenticationLibrary.GetCurrentUserName(UserProps)
            End Get
        End Property

    End Class

End Namespace
