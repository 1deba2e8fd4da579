Imports System.Runtime.InteropServices
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Represents the path to a file which can either be printed or opened
''' for preview.
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXPrintableFilePath
    Implements ICCCPrintableItem

    ''' <summary>
    ''' Both values are fixed at construction; nothing here changes them afterwards.
    ''' </summary>
    Private m_strFilePath As String
    Private m_strItemDescription As String

    ''' <summary>
    ''' Represents the path to a file which can either be printed or opened
    ''' for preview.
    ''' </summary>
    ''' <param name="FilePath">Full path of the file in question</param>
    ''' <param name="ItemDescription">description to associate with this printable item</param>
    ''' <remarks>ItemDescription can be null, and this will, by definition again,
    '''          return null for the ItemDescription property. In this case, assuming
    '''          ICCCPrintableItem defines a default Text property (as FENSALIXFlexButtonMenu
    '''          items do), the Text will be used instead of this null</remarks>
    Public Sub New(ByVal FilePath As String, ItemDescription As String)
        ' The path is stored unchecked; a missing or bad path only fails when Preview or Print
        ' runs.
        m_strFilePath = FilePath
        m_strItemDescription = ItemDescription
    End Sub

    Public ReadOnly Property ItemDescription() As String Implements TorbeRel.VallaDor.ICCCPrintableItem.ItemDescription
        Get
            Return m_strItemDescription
        End Get
    End Property

    Public Sub Preview() Implements TorbeRel.VallaDor.ICCCPrintableItem.Preview
        FENSALIXShellLibrary.OpenFile(m_strFilePath)
    End Sub

    Public Sub Print() Implements TorbeRel.VallaDor.ICCCPrintableItem.Print
        ' If printing throws, the cannot-print message is shown. Only when that call returns True
        ' is the file opened instead; otherwise nothing more happens.
        Try
            FENSALIXShellLibrary.PrintFile(m_strFilePath)
        Catch ex As Exception
            Dim blnHandled As Boolean
            blnHandled = FENSALIXShellLibrary.ShowCannotPrintMessage(ex, Nothing, Nothing)

            If blnHandled Then
                FENSALIXShellLibrary.OpenFile(m_strFilePath)
            End If
        End Try
    End Sub

    Public ReadOnly Property SupportsPreview() As Boolean Implements TorbeRel.VallaDor.ICCCPrintableItem.SupportsPreview
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property SupportsPrint() As Boolean Implements TorbeRel.VallaDor.ICCCPrintableItem.SupportsPrint
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property ItemTooltip() As String Implements TorbeRel.VallaDor.ICCCPrintableItem.ItemTooltip
        Get
            ' Concatenation with a Nothing path still works and yields just the prefix.
            Return "Opens/Prints file: " & m_strFilePath
        End Get
    End Property
End Class
