Option Explicit On

Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.ApplicationResources.ApplicationSettings
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Reflection

''' DOCMEMO WinUIStandardAppearanceLibrary

''' <summary>
''' Exposes routines and settings specific to WinUI applications.
''' </summary>
Public Class BrivaBexLibrary

#Region "Declarations and Properties"

    Private Shared m_frmMainForm As System.Windows.Forms.Form
    ''' <summary>The main form - used for positioning purposes by child forms</summary>
    Public Shared Property MainForm() As System.Windows.Forms.Form
        Get
            'm_frmMainForm.Visible may raise an error that can't be caught
            'If we return a form that is no longer visible but has been accessed by users' programs,
            'it can cause unpredictable results
            If m_frmMainForm Is Nothing OrElse Not m_frmMainForm.Visible Then
                ' A form that has been assigned but is now hidden also gives Nothing, so
                ' callers must handle Nothing even after setting this.
                Return Nothing
            Else
                Return m_frmMainForm
            End If
        End Get
        Set(value As System.Windows.Forms.Form)
            m_frmMainForm = value
        End Set
    End Property

    Public Shared ReadOnly Property MainScreen() As System.Windows.Forms.Screen
        Get
            If MainForm IsNot Nothing Then
                ' A hidden main form also lands in the primary screen branch, because MainForm
                ' already returns Nothing for it.
                Return System.Windows.Forms.Screen.FromControl(MainForm)
            Else
                Return System.Windows.Forms.Screen.PrimaryScreen
            End If
        End Get
    End Property

    Private Shared m_PlaySounds As Boolean = True
    ''' <summary>Indicates whether sounds should be played for 'Success' or 'Error' condititions</summary>
    Public Shared Property PlaySounds() As Boolean
        Get
            Return m_PlaySounds
        End Get
        Set(ByVal Value As Boolean)
            m_PlaySounds = Value
        End Set
    End Property

    Private Shared m_intMainWindowHandle As Integer = 0
    ''' <summary>The main window handle - used for positioning purposes by child forms</summary>
    Public Shared Property MainWindowHandle() As Integer
        Get
            Return m_intMainWindowHandle
        End Get
        Set(ByVal value As Integer)
            m_intMainWindowHandle = value
        End Set
    End Property

    Private Shared m_strAppName As String = ""
    ''' <summary>
    ''' String used to replace 'FENSALIXApplicationsystem' in all parts of the system
    ''' </summary>
    Public Shared Property ApplicationNameForAccessDisguise() As String
        Get
            ' Len of Nothing and of "" are both 0, so setting either one falls back to
            ' Application.ProductName.
            If Len(m_strAppName) = 0 Then
                Return Application.ProductName
            Else
                Return m_strAppName
            End If
        End Get
        Set(ByVal value As String)
            m_strAppName = value
        End Set
    End Property

    Private Shared m_strHelpNamespace As String = ""
    ''' <summary>Namespace of the program's help file</summary>
    Public Shared Property DefaultApplicationHelpFile() As String
        Get
            Return m_strHelpNamespace
        End Get
        Set(ByVal Value As String)
            m_strHelpNamespace = Value
        End Set
    End Property

    ''' <summary>Gets whether or not the specified control is being used in design time</summary>
    Public Shared Function GetIsDesignTime(ctl As System.Windows.Forms.Control) As Boolean

        Dim FormToCheck As CCCbaseForm = Nothing

        If ctl IsNot Nothing Then
            ' A control that is not on a CCCbaseForm, or a ctl of Nothing, falls through to
            ' the environment-wide flag.
            FormToCheck = TryCast(ctl.FindForm, CCCbaseForm)
        End If

        If FormToCheck IsNot Nothing Then
            Return FormToCheck.IsDesignTime
        Else
            Return FENSALIXEnvironmentLibrary.IsDesignTime
        End If
    End Function

    Private Shared m_ApplicationStartup As FENSALIXApplicationStartup

    Public Shared Property ApplicationStartup As FENSALIXApplicationStartup
        Get
            If m_ApplicationStartup Is Nothing Then
                If m_ApplicationStartup Is Nothing Then
                    m_ApplicationStartup = FENSALIXObjectFactory.CreateObject(Of FENSALIXApplicationStartup)()
                End If
            End If
            'the ResetDataBaseConnections is set due to rbcqlst needing a reference in TorbeRel Common
            'which should no reference TorbeRel.WinUI library...
            'so we pass this reference over.
            FENSALIXResetDataBaseConnections.ResetDataBaseConnectionsInterface = m_ApplicationStartup
            Return m_ApplicationStartup
        End Get
        Set(value As FENSALIXApplicationStartup)
            m_ApplicationStartup = value
            'the ResetDataBaseConnections is set due to rbcqlst needing a reference in TorbeRel Common
            'which should no reference TorbeRel.WinUI library...
            'so we pass this reference over.
            FENSALIXResetDataBaseConnections.ResetDataBaseConnectionsInterface = m_ApplicationStartup
        End Set
    End Property

    ''' <summary>
    ''' Configures the TorbeRel session for WinUI run-time use.  The startup object comes from
    ''' Visual Basic's system and provides events for system startup (this is in MyApplication.
    ''' vb).  This routine:
    '''  loads configuration files
    '''  initialises the application in a sequence call
    '''  times and logs how long it takes to start up the application
    '''  provides error handling
    '''  the operating systems are matched up to their respective subroutine calls
    ''' </summary>
    ''' <remarks>
    ''' This routine finds the WinUI and Business assembly and
    ''' then calls the overload routine. The Business assembly
    ''' is selected by:
    ''' <list>
    ''' <item>Searching for a referenced assembly which ends with the word 'Business'</item>
    ''' </list>
    ''' </remarks>
    Public Shared Sub InitialiseApplication(ByVal ApplicationEventsObject As Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)
        Dim WinUIAssembly As System.Reflection.Assembly
        Dim BusinessAssembly As System.Reflection.Assembly

        'Find assemblies
        WinUIAssembly = InitialiseApplication_FindWinUIAssembly(ApplicationEventsObject)
        BusinessAssembly = InitialiseApplication_FindBusinessAssembly(WinUIAssembly)

        'Do the startup
        InitialiseApplication(ApplicationEventsObject, BusinessAssembly, WinUIAssembly)
    End Sub

    ''' <summary>
    ''' Configures the TorbeRel session for WinUI run-time use from the supplied assemblies.
    ''' </summary>
    ''' <remarks>See the main
    '''  <see cref="InitialiseApplication(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)">
    '''   InitialiseApplication
    '''  </see>
    '''  routine for features.
    ''' </remarks>
    Public Shared Sub InitialiseApplication(
        ByVal ApplicationEventsObject As Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase,
        ByVal BusinessAssembly As System.Reflection.Assembly,
        ByVal WinUIAssembly As System.Reflection.Assembly
        )
        ' The one-argument overload passes on whatever FindBusinessAssembly returned, which is
        ' Nothing when no reference matched.
        FENSALIXCheck.CheckNotNothing(BusinessAssembly, "BusinessAssembly")
        FENSALIXCheck.CheckNotNothing(WinUIAssembly, "WinUIAssembly")

        Try

            'Check user config files
            FENSALIXConfigLibrary.FixUserConfigFiles()

            ' Assemblies are registered with the object factory before ApplicationStartup is
            ' first read, because that getter creates its object through
            ' FENSALIXObjectFactory.
            InitialiseApplication_Part1_Assemblies(BusinessAssembly, WinUIAssembly)

            'Setup?
            If ApplicationStartup Is Nothing Then
                ApplicationStartup = FENSALIXObjectFactory.CreateObject(Of FENSALIXApplicationStartup)()
            End If

            ' Pre-login must finish before login; both run on the same ApplicationStartup
            ' instance.
            InitialiseApplication_Part2_PreLogin(ApplicationEventsObject)

            InitialiseApplication_Part3_Login(ApplicationEventsObject)

        Catch ex As FENSALIXBusinessException
            ' Business exceptions pass through unchanged; every other exception is logged and
            ' then replaced below.
            Throw

        Catch ex As Exception
            FENSALIXApplicationLoggingLibrary.WriteException(ex, "Error during application startup", Nothing)
            ' Only the message text is carried over into the new exception; the full original
            ' is only in the log written above.
            Throw New FENSALIXTechnicalException("Error during application startup:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the runtime type of the application object, so this is the assembly that defines
    ''' the MyApplication subclass; Nothing here throws NullReferenceException.
    ''' </summary>
    Public Shared Function InitialiseApplication_FindWinUIAssembly(ApplicationEventsObject As WindowsFormsApplicationBase) As System.Reflection.Assembly
        'Note:  The Application Object also has an Info property for ApplicationInfo and Log for Logging.
        'Find the WinUI assembly - it is the one that holds this application object
        Return ApplicationEventsObject.GetType.Assembly
    End Function

    Public Shared Function InitialiseApplication_FindBusinessAssembly(WinUIAssembly As System.Reflection.Assembly) As System.Reflection.Assembly
        Dim BusinessAssembly As System.Reflection.Assembly = Nothing

        'Look through the referenced assemblies
        For Each Ref As System.Reflection.AssemblyName In WinUIAssembly.GetReferencedAssemblies
            ' The first match in reference order wins, and case is ignored, so both
            ' Orders.Business and Ordersbusiness match.
            If Ref.Name.EndsWith("Business", StringComparison.OrdinalIgnoreCase) Then
                ' Assembly.Load throws if the referenced assembly file cannot be found.
                BusinessAssembly = System.Reflection.Assembly.Load(Ref)
                Exit For
            End If
        Next

        ' Nothing when no referenced assembly name ends with Business.
        Return BusinessAssembly
    End Function

    Public Shared Sub InitialiseApplication_Part1_Assemblies(ApplicationEventsObject As WindowsFormsApplicationBase)
        Dim WinUIAssembly As System.Reflection.Assembly
        Dim BusinessAssembly As System.Reflection.Assembly

        'Find assemblies
        WinUIAssembly = InitialiseApplication_FindWinUIAssembly(ApplicationEventsObject)
        BusinessAssembly = InitialiseApplication_FindBusinessAssembly(WinUIAssembly)

        'Do the startup
        InitialiseApplication_Part1_Assemblies(BusinessAssembly, WinUIAssembly)
    End Sub

    Public Shared Sub InitialiseApplication_Part1_Assemblies(BusinessAssembly As System.Reflection.Assembly, WinUIAssembly As System.Reflection.Assembly)
        Dim VallaDorAssembly As System.Reflection.Assembly
        Dim BrivaBexAssembly As System.Reflection.Assembly

        VallaDorAssembly = GetType(VallaDor.FENSALIXTrace).Assembly
        BrivaBexAssembly = GetType(BrivaBexLibrary).Assembly
        ' Both BrivaBexAssembly and WinUIAssembly are registered as UserInterface;
        ' WinUIAssembly is registered last.
        FENSALIXObjectFactory.InitialiseForAssembly(VallaDorAssembly, AssemblyType.Common)
        FENSALIXObjectFactory.InitialiseForAssembly(BrivaBexAssembly, AssemblyType.UserInterface)
        FENSALIXObjectFactory.InitialiseForAssembly(BusinessAssembly, AssemblyType.BusinessLogic)
        FENSALIXObjectFactory.InitialiseForAssembly(WinUIAssembly, AssemblyType.UserInterface)
    End Sub

    Public Shared Sub InitialiseApplication_Part2_PreLogin(ApplicationEventsObject As WindowsFormsApplicationBase)
        'Note:  The Application Object also has an Info property for ApplicationInfo and Log for Logging.

        ApplicationStartup.InitialiseApplication_Part2_PreLogin(ApplicationEventsObject)
    End Sub

    Public Shared Sub InitialiseApplication_Part3_Login(ApplicationEventsObject As WindowsFormsApplicationBase)

        ApplicationStartup.InitialiseApplication_Part3_Login(ApplicationEventsObject)
    End Sub

    Public Shared Function FindScreenIDForForm(frm As System.Windows.Forms.Form) As Guid?
        Dim frmEntry As ICCCDataEntryForm = TryCast(frm, ICCCDataEntryForm)
        Dim frmStandard As CCCbaseForm = TryCast(frm, CCCbaseForm)

        ' The data entry interface is checked first, so a form that is both types reports its
        ' ICCCDataEntryForm ScreenID.
        If frmEntry IsNot Nothing Then
            Return frmEntry.ScreenID
        ElseIf frmStandard IsNot Nothing Then
            Return frmStandard.ScreenID
        Else
            ' Gives a null Guid? for any other kind of form, including Nothing.
            Return Nothing
        End If
    End Function

    Public Shared Sub CaptureImageOfControl(ctl As System.Windows.Forms.Control,
                Filename As String, Format As ImageFormat)
        FENSALIXCheck.CheckNotNothing(ctl, "ctl")
        Dim pt As Point

        'Size
        If ctl.Parent IsNot Nothing Then
            ' Location is relative to the parent's client area, so it is converted to screen
            ' coordinates; for example, Location (10, 20) in a parent whose client origin is
            ' at screen (300, 200) becomes (310, 220).
            pt = ctl.Parent.PointToScreen(ctl.Location)
        Else
            ' With no parent, Location is taken as being in screen coordinates already, as it
            ' is for a top-level form.
            pt = ctl.Location
        End If

        ' This copies whatever is on screen in that rectangle, so a window covering the
        ' control appears in the image too.
        CaptureScreen(pt.X, pt.Y, ctl.Width, ctl.Height, Filename, Format)
    End Sub

    Public Shared Sub CaptureScreen(X As Integer, Y As Integer, Width As Integer, Height As Integer,
                Filename As String, Format As ImageFormat)
        Dim rc As New Rectangle(X, Y, Width, Height)
        ' A Width or Height of 0 makes the Bitmap constructor throw ArgumentException;
        ' Format32bppRgb stores no alpha channel.
        Using Image1 As Bitmap = New Bitmap(rc.Width, rc.Height, Imaging.PixelFormat.Format32bppRgb)
        Using g As Graphics = Graphics.FromImage(Image1)

        'Apply the screen image
        g.CopyFromScreen(X, Y, 0, 0, rc.Size, CopyPixelOperation.SourceCopy)

        'Output an image to the file
        Image1.Save(Filename, Format)
        End Using
        End Using
    End Sub


#End Region

End Class
