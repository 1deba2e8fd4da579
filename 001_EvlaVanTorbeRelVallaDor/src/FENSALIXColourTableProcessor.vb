''' <summary>
''' Provides a colour table for an RTF string
''' </summary>
Public Class FENSALIXColourTableProcessor
    ''' <summary>
    ''' Created on first use and kept for the life of this processor. It grows across
    ''' ProcessDocument calls until ClearColours is called.
    ''' </summary>
    Private m_GlobalColourTable As CCCRTFColourTable = Nothing
    ''' <summary>
    ''' Copied from the per-document table on each ProcessDocument call. It is -1 when no table was
    ''' found or the table was not removed.
    ''' </summary>
    Private m_intLastDocumentColourTableStartLocation As Integer = -1

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FENSALIXColourTableProcessor"/> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ClearColours()
    End Sub

    ''' <summary>
    ''' Clears the colours from the global colour table.
    ''' </summary>
    Public Sub ClearColours()
        m_intLastDocumentColourTableStartLocation = -1

        GlobalColourTable.ClearColours()
    End Sub

    ''' <summary>
    ''' Gets the global colour table.
    ''' </summary>
    Private ReadOnly Property GlobalColourTable As CCCRTFColourTable
        Get
            If m_GlobalColourTable Is Nothing Then
                m_GlobalColourTable = FENSALIXObjectFactory.CreateObject(Of CCCRTFColourTable)(Me)

                ' Trim turns Nothing into an empty string, so the new table starts with an empty
                ' entry at index 0.
                m_GlobalColourTable.AddRTFColourIfNotExistsAndGetCurrentIndex(Nothing)
            End If

            Return m_GlobalColourTable
        End Get
    End Property

    ''' <summary>
    ''' Writes the global colour table to a stream writer.
    ''' </summary>
    ''' <param name="stmWriter">The stream writer to write to.</param>
    Public Sub WriteGlobalColourTable(stmWriter As IO.StreamWriter)
        ' Writes only the colours added so far. Documents processed later can still add entries.
        GlobalColourTable.WriteColourTable(stmWriter)
    End Sub

    ''' <summary>
    ''' Gets the global colour table as a string.
    ''' </summary>
    ''' <param name="blnReturnBlankStringIfNoColourTable">Specifies whether to return a blank string if no colour table exists.</param>
    ''' <returns>The global colour table as a string.</returns>
    Public Function GetGlobalColourTableAsString(blnReturnBlankStringIfNoColourTable As Boolean) As String
        Return GlobalColourTable.GetColourTableAsString(blnReturnBlankStringIfNoColourTable)
    End Function

    ''' <summary>
    ''' Processes the document by extracting the colour table, adding colours to the global colour table,
    ''' and updating colour references in the document.
    ''' </summary>
    ''' <param name="strRTF">The RTF string to process.</param>
    ''' <returns>The processed RTF string.</returns>
    Public Function ProcessDocument(strRTF As String) As String
        Return ProcessDocument(strRTF, True)
    End Function

    ''' <summary>
    ''' Processes the document by extracting the colour table, adding colours to the global colour table,
    ''' and updating colour references in the document.
    ''' </summary>
    ''' <param name="strRTF">The RTF string to process.</param>
    ''' <param name="blnRemoveColourTable">Specifies whether to remove the colour table from the document.</param>
    ''' <returns>The processed RTF string.</returns>
    Public Function ProcessDocument(strRTF As String,
                                    blnRemoveColourTable As Boolean) As String

        Dim sbdDocument As New Text.StringBuilder(strRTF)
        ' A fresh table is used per call, so one document's numbering never mixes with another's.
        Dim objColourTable As CCCRTFColourTable = FENSALIXObjectFactory.CreateObject(Of CCCRTFColourTable)(Me)

        'Extract the colour table from the document and remove it from the document so we can then add colour references
        objColourTable.ExtractAndRemoveColourTableFromDocument(sbdDocument, blnRemoveColourTable)
        m_intLastDocumentColourTableStartLocation = objColourTable.LastDocumentColourTableStartLocation

        'Add the colours to the global colour table
        For Each objColour As CCCRTFColour In objColourTable.Colours
            ' For example, if the global table holds "" at 0 and red at 1, a document with "",
            ' blue and red gets 0, 2 and 1. Its \cf1 becomes \cf2 and its \cf2 becomes \cf1.
            Dim intNewIndex As Integer = GlobalColourTable.AddRTFColourIfNotExistsAndGetCurrentIndex(objColour.Colour)
            ' This object is shared with the dictionary in objColourTable, so GetNewIndex below
            ' sees this value.
            objColour.NewIndex = intNewIndex
        Next

        'With these new 'virtual' indexes for the colours we can now go through and change all colour references to look
        'up their new location in the colour table 
        'Finally get all colour references
        Dim objColourReferences As CCCRTFColourReferences = FENSALIXObjectFactory.CreateObject(Of CCCRTFColourReferences)(Me)
        ' References are read from the text after the table was removed, so their positions match
        ' sbdDocument as it is edited below.
        objColourReferences.ExtractColourReferencesFromDocument(sbdDocument.ToString)

        'We do this order for a reason - the location of the reference will change as the string gets larger or smaller because of 
        'different colour table string sizes of the references (i.e. the colour table will increae in length as we add in the actual
        'colour strings above and the references will get larger if the index moves from (e.g.) 1 to 10. So here we will start with the 
        'end of the RTF document and work the the start.
        For intPointer As Integer = objColourReferences.ColourReferenceCount - 1 To 0 Step -1
            Dim objCurrentColourReference As CCCRTFColourReference = objColourReferences(intPointer)

            Dim intNewIndex As Integer = objColourTable.GetNewIndex(objCurrentColourReference.ColourIndex)
            ' A reference to an index that the document's table does not define is left as it is.
            If intNewIndex >= 0 Then
                'And a still valid index - add the new index into the RTF document in its place
                If intNewIndex <> objCurrentColourReference.ColourIndex Then
                    sbdDocument.ModifyTextBetween(objCurrentColourReference.StartPosition,
                                                  objCurrentColourReference.EndPosition,
                                                  CStr(intNewIndex))
                End If
            End If
        Next

        Return sbdDocument.ToString
    End Function

    ''' <summary>
    ''' Gets the start location of the last document colour table.
    ''' </summary>
    Public ReadOnly Property LastDocumentColourTableStartLocation As Integer
        Get
            Return m_intLastDocumentColourTableStartLocation
        End Get
    End Property

    ''' <summary>
    ''' Removes the colour table from an RTF string.
    ''' </summary>
    ''' <param name="strRTF">The RTF string.</param>
    ''' <returns>The RTF string with the colour table removed.</returns>
    Public Function RemoveColourTable(strRTF As String) As String
        ' Works only on the string. The global colours are left as they are.
        Return GlobalColourTable.RemoveColourTable(strRTF)
    End Function
End Class
