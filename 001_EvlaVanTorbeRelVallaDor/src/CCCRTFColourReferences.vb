' Finds colour-table references such as \cf2 or \highlight1 in RTF text, using the shared
' ColourIndexRegEx, and records each one. For each reference it keeps the matched text, the
' absolute first and last position of its index digits, and the index value. Each call to
' ExtractColourReferencesFromDocument replaces the whole list, and the default indexer then reads
' the entries in match order.
Imports System.Text.RegularExpressions

Public Class CCCRTFColourReferences

#Region " Declarations "
    Dim m_lstColourReferences As List(Of CCCRTFColourReference) = New List(Of CCCRTFColourReference)
#End Region

#Region " Constants "
#End Region

#Region " Constructors "
Public Sub New()
MyBase.New()
Clear()
End Sub
#End Region

#Region " Methods "
Public Sub Clear()
m_lstColourReferences.Clear()
End Sub

Public Sub ExtractColourReferencesFromDocument(ByVal strRTFDocumentText As String)
Clear()
' Match.Index is relative to the document while digitMatch.Index is relative to match.Value, so
' their sum gives the digits' position in the document.
Dim matches As MatchCollection = CCCRTFRegExLibrary.ColourIndexRegEx.Matches(strRTFDocumentText)
For Each match As Match In matches
If match.Success Then
	Dim digitMatch As Match = FENSALIXGeneralRegExLibrary.DigitRegEx.Match(match.Value)
	If digitMatch.Success Then
		Try
			' A digit run too large for Integer makes CInt overflow, and the Catch below skips
			' that match.
			Dim intColourIndex As Integer = CInt(digitMatch.Value)
			If intColourIndex >= 0 Then
				Dim intIndexStartPosition As Integer = match.Index + digitMatch.Index
				Dim intLen As Integer = Len(digitMatch.Value)
				' The end position is inclusive. For "\cf12 " found at position 40, the digits
				' start at 43 and end at 44.
				Dim colourReference As CCCRTFColourReference = New CCCRTFColourReference(match.Value, intIndexStartPosition, intIndexStartPosition + intLen - 1, intColourIndex)
				m_lstColourReferences.Add(colourReference)
			End If
		Catch ex As Exception
			'if we cannot convert the digit value to a colour index number then we just won't treat it
			'as a colour reference and won't handle it.
		End Try
	End If
End If
Next
End Sub
#End Region

#Region " Properties "
Public ReadOnly Property ColourReferenceCount() As Integer
Get
Return m_lstColourReferences.Count
End Get
End Property

Default Public ReadOnly Property ColourReference(ByVal i As Integer) As CCCRTFColourReference
Get
' An empty list fails this check before the range check is made.
FENSALIXCheck.CheckCondition(ColourReferenceCount > 0, "No colour references")
FENSALIXCheck.CheckWithinRange(0, ColourReferenceCount - 1, i, "i")
Return m_lstColourReferences(i)
End Get
End Property
#End Region

#Region " Events "
#End Region

End Class


Public Class CCCRTFColourReference
Inherits FENSALIXStringLocation

#Region " Declarations "
Private m_intColourIndex As Integer
#End Region

#Region " Constants "
#End Region

#Region " Constructors "
Public Sub New(ByVal strFullText As String, _
	   ByVal intIndexStartPosition As Integer, _
	   ByVal intIndexEndPosition As Integer, _
	   ByVal intColourIndex As Integer)
MyBase.New(strFullText, intIndexStartPosition, intIndexEndPosition)
m_intColourIndex = intColourIndex
End Sub
#End Region

#Region " Methods "

#End Region

#Region " Properties "
Public ReadOnly Property ColourIndex() As Integer
Get
Return m_intColourIndex
End Get
End Property
#End Region

#Region " Events "
#End Region

End Class
