Public Enum ProcFlags
    INPROC
    OUTPROC
    POOLED
End Enum

'/*//////////////////////////////////////////////////////////////
'//
'//   l a y e r s . h
'//
'//-----------------------------------------------------------*/
'/* value  name                                description        */
'/* -----  ----                                -------------      */
'/*     1  MD_ACCESS_READ                 [R  ]  read access      */
'/*     2  MD_ACCESS_WRITE                [ W ]  write access     */
'/*     4  MD_ACCESS_EXECUTE              [  X]  execute access   */
'/*    16  MD_ACCESS_SOURCE               [   S] source array     */
'/*   512  MD_ACCESS_SCRIPT               [    C] script dir  2.0 */
'/*  4096  MD_ACCESS_NO_REMOTE_READ      [r     ] 6.0 Remtoe access*/
'/*  8192  MD_ACCESS_NO_REMOTE_EXECUTE   [   x  ] 6.0 Remote access*/
'/* 16384  MD_ACCESS_NO_REMOTE_SCRIPT    [     c] 6.0 remote access*/


Public Enum AccessFlags
    ''' <summary>
    ''' Each value is a single bit, so values combine with Or, e.g. MD_ACCESS_READ Or
    ''' MD_ACCESS_SCRIPT = &amp;H201 (513).
    ''' </summary>
    MD_ACCESS_EXECUTE = &H4
    MD_ACCESS_SOURCE = &H10
    MD_ACCESS_READ = &H1
    MD_ACCESS_WRITE = &H2

    MD_ACCESS_SCRIPT = &H200

    MD_ACCESS_NO_REMOTE_EXECUTE = &H2000
    MD_ACCESS_NO_REMOTE_READ = &H1000
    MD_ACCESS_NO_REMOTE_WRITE = &H400
    MD_ACCESS_NO_REMOTE_SCRIPT = &H4000
End Enum

Public Enum ApplicationPoolMode
    Integrated
    Classic
End Enum

'/* extended flags for the MD_AUTHORIZATION property */
Public Enum AuthFlags
    ''' <summary>
    ''' Single bits combined with Or, e.g. AuthAnonymous Or AuthNTLM = 5.
    ''' </summary>
    AuthAnonymous = &H1
    AuthBasic = &H2
    AuthNTLM = &H4
    AuthMD5 = &H10
    AuthPassport = &H40
End Enum

'/* extended flags for the MD_DIRECTORY_BROWSING property   */
'/* value    name                  description             | */
'/* -----    ----                  -----------             | */
'/*     2    DIRBROW_SHOW_DATE                             | */
'/*     4    DIRBROW_SHOW_TIME                             | */
'/*     8    DIRBROW_SHOW_SIZE                             | */
'/*    16    DIRBROW_SHOW_EXTENSION                        | */
'/*    32    DIRBROW_LONG_DATE                             | */
'/*  2^30    DIRBROW_LOADDEFAULT       < load default doc  | */
'/*  2^31    DIRBROW_ENABLED           < directory browsing| */
'/*                                           & extensions | */
'/*______________________________________________________ | */
Public Enum DirBrowseFlags As Long
    MD_DIRBROW_SHOW_DATE = &H2
    MD_DIRBROW_SHOW_TIME = &H4
    MD_DIRBROW_SHOW_SIZE = &H8
    MD_DIRBROW_SHOW_EXTENSION = &H10
    MD_DIRBROW_LONG_DATE = &H20
    MD_DIRBROW_LOADDEFAULT = &H40000000
    ''' <summary>
    ''' Bit 31 needs the L suffix and the Long base type: &amp;H80000000 alone would be the Integer
    ''' -2147483648, while this is 2147483648.
    ''' </summary>
    MD_DIRBROW_ENABLED = &H80000000L
End Enum

''' <summary>
''' Member values equal the IIS major version, so an integer major version converts directly; 9 has
''' no member and converts to an unnamed value.
''' </summary>
Public Enum IISVersion
    Unknown = 0
    IIS5 = 5
    IIS6 = 6
    IIS7 = 7
    IIS8 = 8
    IIS10 = 10
End Enum

''' <summary>
''' The default value 0 is Success, so an unassigned status reads as Success, not NotStarted.
''' </summary>
Public Enum InstallUpgradeStatus
    Success
    Failed
    NotStarted
End Enum

''' <summary>
''' Unknown is last, so the default value 0 is X86.
''' </summary>
Public Enum Platform
    X86
    X64
    Unknown
End Enum

Public Enum enmInstallMode
    Install
    Upgrade
    Both
End Enum
