''' <summary>
''' Records a tag's span in a document, along with its cleaned text and any formatting that was
''' embedded in the tag. The methods parse the cleaned text: a name follows the first colon, an
''' optional format specifier follows the first comma, and regex tests classify what kind of tag it
''' is. ReplaceValueOfTag builds a new document string with the span replaced.
''' </summary>
Public Class FENSALIXTagLocation : Inherits FENSALIXStringLocation
	Private m_strCleanedTag As String
	Private m_strFormattingThatWasPartOfTag As String
	Public Sub New(ByVal TagStartPosition As Integer, ByVal TagEndPosition As Integer, ByRef FullText As String, ByVal CleanedTag As String, ByVal FormattingThatWasPartOfTag As String)
		MyBase.new(FullText, TagStartPosition, TagEndPosition)
		Me.m_strCleanedTag = CleanedTag
		Me.m_strFormattingThatWasPartOfTag = FormattingThatWasPartOfTag
		' A tag spans at least two characters, and its cleaned text must already have the angle
		' brackets removed.
		FENSALIXCheck.CheckCondition(TagStartPosition < TagEndPosition, "StartPosition must be lower than EndPosition")
		FENSALIXCheck.CheckCondition(Not ((m_strCleanedTag.StartsWith("<")) OrElse (m_strCleanedTag.EndsWith(">"))), "Tag should not include the < or > chars")
	End Sub
	Public ReadOnly Property GetTextAtLocationCleaned() As String
		Get
			Return Me.m_strCleanedTag
		End Get
	End Property
	Public ReadOnly Property FormattingThatWasPartOfTag() As String
		Get
			Return Me.m_strFormattingThatWasPartOfTag
		End Get
	End Property
	Public Function GetDataFieldName() As String
		' This removes the any value formating stuff and returns just the field name
		Dim strCleanedTag As String = m_strCleanedTag
		' With no colon, IndexOf returns -1, so the name starts at 0. With no comma, or with a
		' comma before the colon, the name runs to the end of the tag. 'data:Name, 0.00' gives
		' 'Name'.
		Dim FieldNameStartPosition As Integer = (strCleanedTag.IndexOf(":") + 1)
		Dim FieldNameEndPosition As Integer = (strCleanedTag.IndexOf(","c) - 1)

		If (FieldNameEndPosition < FieldNameStartPosition) Then
			FieldNameEndPosition = Len(strCleanedTag) - 1
		End If

		Return strCleanedTag.Substring(FieldNameStartPosition, FieldNameEndPosition - FieldNameStartPosition + 1).Trim
	End Function
	Public Function GetTagWithoutValueFormatSpecifier() As String
		Dim Tag As String
		Tag = m_strCleanedTag
		' This points at the character before the comma, and a comma at position 0 also returns
		' the whole tag. 'data:X,0.00' keeps 'data:X'.
		Dim ValueTextStartPosition As Integer = (Tag.IndexOf(","c) - 1)
		If ValueTextStartPosition < 0 Then
			Return Tag
		Else
			Return Tag.Substring(0, ValueTextStartPosition + 1).Trim
		End If
	End Function
	Public Function GetValueFormatSpecifier() As String
		Return FENSALIXDocumentLibrary.GetDataTagValueFormatSpecifier(m_strCleanedTag)
	End Function
	'Does not affect original string Nor tag
	Public Function ReplaceValueOfTag(ByVal NewTagValue As String) As String
		' Formatting that was inside the tag is placed ahead of the new value, so it is not lost
		' when the tag text is removed.
		NewTagValue = m_strFormattingThatWasPartOfTag & NewTagValue
		Return (FullText.Substring(0, StartPosition) & NewTagValue & FullText.Substring(EndPosition + 1))
	End Function

	Public Function GetRepeatBlockGroupingColumnNames() As String
		' The tag is lower-cased, so the prefix test ignores case and the returned column names
		' come back in lower case. Any other tag returns Nothing.
		Dim Tag As String = m_strCleanedTag.ToLower
		Dim strSubtype As String = Nothing
		Dim ColumnNameStartPos As Integer
		If Tag.StartsWith("cmd.repeatstart:") Then
			' Extract the column names.
			ColumnNameStartPos = Tag.IndexOf(":") + 1
			strSubtype = Trim(Tag.Substring(ColumnNameStartPos))
		End If
		Return strSubtype
	End Function

	Public Function GetAggregateDataField() As String
		Dim strDataField As String = GetTagWithoutValueFormatSpecifier()
		Dim AggDataNameStartPosition As Integer = strDataField.IndexOf(":") + 1
		' Not sure if everyone will ever have the same Idea about what is the best way to distinguisue the 
		' Columns -  This bit is just to assist with backwards compatibility
		' As Default Column distinguisher this should be the defaul
		strDataField = strDataField.Substring(AggDataNameStartPosition)

		' Parentheses are rewritten only when no square brackets are present. For example,
		' 'x:Sum(Amount)' becomes 'Sum([Amount])'.
		If ((Not strDataField.Contains("[")) AndAlso (Not strDataField.Contains("]"))) Then
			' For backwards compatibility with the old () syntax but these are now changed to the norm 
			strDataField = strDataField.Replace("(", "([")
			strDataField = strDataField.Replace(")", "])")
		End If

		Return Trim(strDataField)
	End Function

	Public Function IsAggregateDataField() As Boolean
		Return FENSALIXGeneralDocumentRegExLibrary.AggDataRegEx.Match(m_strCleanedTag).Success
	End Function

	Public Function IsNormalDataField() As Boolean
		Return FENSALIXGeneralDocumentRegExLibrary.NormDataRegEx.Match(m_strCleanedTag).Success
	End Function

	Public Function IsNormalEnvelopeField() As Boolean
		Return FENSALIXGeneralDocumentRegExLibrary.NormEnvelopeRegEx.Match((m_strCleanedTag)).Success
	End Function

	Public Function IsSubreportField() As Boolean
		Return FENSALIXGeneralDocumentRegExLibrary.SubreportRegEx.Match(m_strCleanedTag).Success
	End Function

	Public Function IsSystemValueDataField() As Boolean
		Return FENSALIXGeneralDocumentRegExLibrary.SystemValueDataRegEx.Match(m_strCleanedTag).Success
	End Function
End Class
