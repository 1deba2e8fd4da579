' Maps column names that may no longer exist onto columns in a new available-column list, and
' rewrites single names, bracketed expressions and comma-separated name lists to use them.
' Initialise or the properties must supply NewAvailableColumns before any repair. Each lookup
' tries an exact find in that list, then the caller's rename rules, then a ranked fuzzy comparison
' of normalised names and captions. The public Repair methods record in RepairedList each result
' that differs from its input by more than letter case, and GetChangesText turns that log into
' text.
Imports System.Linq
Imports System.Text
Imports System.Text.RegularExpressions
Imports EvlaVan.TorbeRel.Common


Public Class FENSALIXColumnNameRepairer

	Public Sub New()
	End Sub

	''' <summary>
	''' Resets the repairer for a new run: it replaces the rename rules with a copy of the optional
	''' list's entries (an empty set when Nothing) and empties the repair log from any earlier run.
	''' </summary>
	Public Sub Initialise(ByVal NewAvailableColumns As ICCCAvailableColumnList, ByVal OptionalOldAvailableColumns As ICCCAvailableColumnList, ByVal OptionalRenamedColumnList As List(Of RenamedColumn))
		Me.NewAvailableColumns = NewAvailableColumns
		Me.OldAvailableColumns = OptionalOldAvailableColumns
		m_RenamedColumnList.Clear()
		If OptionalRenamedColumnList IsNot Nothing Then
			m_RenamedColumnList.AddRange(OptionalRenamedColumnList)
		End If
		m_RepairedList.Clear()
	End Sub

#Region "Properties"
	Private m_RenamedColumnList As New List(Of RenamedColumn)
	Public ReadOnly Property RenamedColumnList As List(Of RenamedColumn)
		Get
			Return Me.m_RenamedColumnList
		End Get
	End Property

	''' <summary>
	''' Rules are matched against the old name ignoring case, and the first matching rule wins, so a
	''' rule added after an earlier one for the same name has no effect.
	''' </summary>
	Public Sub AddRenamedColumn(ByVal From As String, ByVal [To] As String)
		Me.RenamedColumnList.Add(New RenamedColumn With {.From = From, .To = [To]})
	End Sub

	Public Property NewAvailableColumns As ICCCAvailableColumnList
	Public Property OldAvailableColumns As ICCCAvailableColumnList

	Private m_RepairedList As New List(Of RenamedColumn)
	Public ReadOnly Property RepairedList As List(Of RenamedColumn)
		Get
			Return Me.m_RepairedList
		End Get
	End Property


	''' <summary>
	''' Builds one formatted entry per logged repair, in the order the repairs were made.
	''' </summary>
	Public Function GetChangesText() As String

		Dim ot As New StringBuilder
		For Each r In Me.m_RepairedList
			ot.AppendFormat("Updated expression from '{0} to '{1}'", r.From, r.To)
		Next
		Return ot.ToString

	End Function

#End Region

	''' <summary>
	''' A result that differs only in letter case is still returned but is not logged.
	''' </summary>
	Public Function RepairColumnName(ByVal ColumnName As String, ByVal ColumnDataType As String) As String
		Dim newName As String = Me.RepairColumnNameCore(ColumnName, ColumnDataType)
		If Not String.Equals(newName, ColumnName, StringComparison.OrdinalIgnoreCase) Then
			Me.RepairedList.Add(New RenamedColumn With {.From = ColumnName, .To = newName})
		End If
		Return newName
	End Function

	''' <summary>
	''' Exact lookup comes first. When it succeeds, the stored spelling replaces the input, which
	''' can correct case. When nothing matches at all, the input comes back unchanged. Calling this
	''' with NewAvailableColumns unset throws.
	''' </summary>
	Protected Overridable Function RepairColumnNameCore(ByVal ColumnName As String, ByVal ColumnDataType As String) As String

		Dim foundCol As ICCCAvailableColumn
		foundCol = Me.NewAvailableColumns.FindByColumnName(ColumnName)
		If foundCol Is Nothing Then
			foundCol = Me.FindMatchFromKnownColumnChangeList(ColumnName, ColumnDataType)
			If foundCol IsNot Nothing Then
				ColumnName = foundCol.ColumnName
			Else
				foundCol = Me.FindCloseMatchOnDataSourceColumnDefinition(ColumnName, ColumnDataType)
				If foundCol IsNot Nothing Then
					ColumnName = foundCol.ColumnName
				End If
			End If
		Else
			If Not String.Equals(ColumnName, foundCol.ColumnName, StringComparison.Ordinal) Then
				ColumnName = foundCol.ColumnName
			End If
		End If

		Return ColumnName

	End Function


	Public Function RepairExpression(ByVal Expression As String) As String

		Dim newExpression As String = Me.RepairExpressionCore(Expression)

		If Not String.Equals(newExpression, Expression, StringComparison.OrdinalIgnoreCase) Then
			Me.RepairedList.Add(New RenamedColumn With {.From = Expression, .To = newExpression})
		End If

		Return newExpression

	End Function

	Protected Overridable Function RepairExpressionCore(ByVal Expression As String) As String

		Dim allColNames As List(Of String)
		Dim newColName As String

		'Get all the columns referecned directly in the Expression
		allColNames = FENSALIXFieldLibrary.GetAllPossibleColumnNamesFromExpression(Expression)

		For Each colName As String In allColNames
			' No data type is known inside an expression, so the fuzzy match compares against
			' columns of every type.
			newColName = Me.RepairColumnNameCore(colName, Nothing)
			If newColName <> colName Then
				' Both names go through EnsureStringIsEnclosed with square brackets before the
				' Replace, so the replacement targets the bracketed reference. String.Replace is
				' case-sensitive and replaces every occurrence.
				newColName = CCCStringLibrary.EnsureStringIsEnclosed(newColName, "[", "]")
				colName = CCCStringLibrary.EnsureStringIsEnclosed(colName, "[", "]")
				Expression = Expression.Replace(colName, newColName)
			End If
		Next

		Return Expression

	End Function

	Public Function RepairCSVColumnList(ByVal Expression As String) As String
		Dim newExpression As String = Me.RepairCSVColumnListCore(Expression)

		If Not String.Equals(newExpression, Expression, StringComparison.OrdinalIgnoreCase) Then
			Me.RepairedList.Add(New RenamedColumn With {.From = Expression, .To = newExpression})
		End If

		Return newExpression
	End Function

	''' <summary>
	''' Empty or Nothing input is returned as is. Otherwise each entry is trimmed and repaired.
	''' Bracketed entries are unwrapped for the lookup and wrapped again afterwards. For example,
	''' "[Cust], Qty" with Qty repaired to Quantity becomes "[Cust],Quantity", with the spaces after
	''' the commas dropped. When every change is only one of case, the original text is returned.
	''' </summary>
	Protected Overridable Function RepairCSVColumnListCore(ByVal Expression As String) As String

		Const Sep As Char = CChar(",")
		Dim Cols() As String
		Dim I As Integer
		Dim B, WasChanged As Boolean
		Dim ColName, NewColName As String

		If Len(Expression) > 0 Then
			Cols = Expression.Split(Sep)
			WasChanged = False
			For I = 0 To Cols.Length - 1
				ColName = Cols(I).Trim
				B = ColName.Contains("[")
				If B Then
					ColName = CCCStringLibrary.EnsureStringIsNotEnclosed(ColName, "[", "]")
				End If
				NewColName = Me.RepairColumnNameCore(ColName, Nothing)
				If Not String.Equals(ColName, NewColName, StringComparison.OrdinalIgnoreCase) Then WasChanged = True
				If B Then
					NewColName = CCCStringLibrary.EnsureStringIsEnclosed(NewColName, "[", "]")
				End If
				Cols(I) = NewColName
			Next
			If WasChanged Then
				Return String.Join(",", Cols)
			Else
				Return Expression
			End If
		Else
			Return Expression
		End If
	End Function


	''' <summary>
	''' A matching rule whose target is not in the new list still ends the search and yields
	''' Nothing; later rules are not tried.
	''' </summary>
	Public Overridable Function FindMatchFromKnownColumnChangeList(ByVal ColumnName As String, ByVal ColumnDataType As String) As ICCCAvailableColumn
		Dim foundCol As ICCCAvailableColumn = Nothing
		If Me.NewAvailableColumns IsNot Nothing Then
			For Each r In Me.RenamedColumnList
				If String.Equals(r.From, ColumnName, StringComparison.OrdinalIgnoreCase) Then
					foundCol = Me.NewAvailableColumns.FindByColumnName(r.To)
					Exit For
				End If
			Next
		End If
		Return foundCol
	End Function

	''' <summary>
	''' Ranks candidates. Rank 1 is an exact match after lowercasing and stripping non-standard
	''' characters, against either the column name or its caption. Rank 2 is equality after
	''' stripping suffixes and prefixes and replacing equivalent words. Rank 3 is one string being
	''' the start or end of another. A second candidate at the best rank so far clears the result as
	''' ambiguous, but a better rank found later still wins.
	''' </summary>
	Public Overridable Function FindCloseMatchOnDataSourceColumnDefinition(ByVal ColumnName As String, ByVal ColumnDataType As String) As ICCCAvailableColumn

		Dim foundCol As ICCCAvailableColumn = Nothing
		Dim curRank As Integer

		FENSALIXCheck.CheckNotNothing(ColumnName, NameOf(ColumnName))

		curRank = 0
		If Me.NewAvailableColumns IsNot Nothing Then
			Dim checkName As String
			Dim checkCaption As String
			Dim checkCaption2 As String

			' Starting at 99 lets the first candidate of any rank be taken.
			curRank = 99			'Enforce exact match first time through


			For Each c In Me.NewAvailableColumns.GetAllColumns()

				'Try exact check first
				checkName = RemoveAllNonStdChars(ColumnName.ToLower)
				checkCaption = RemoveAllNonStdChars(c.ColumnName.ToLower)
				checkCaption2 = RemoveAllNonStdChars(c.Caption.ToLower)
				If checkName = checkCaption OrElse checkName = checkCaption2 Then

					' Always true here, since rank 1 is never stored without leaving the loop. The
					' first exact match therefore ends the search and overrides any earlier fuzzy
					' candidate.
					If curRank > 1 Then
						foundCol = c
						curRank = 1
						Exit For
					End If

				Else

					'Check by columnDataType first
					If Len(ColumnDataType) = 0 OrElse c.CodeDataType = ColumnDataType Then

						Dim removeSuffixes() As String = Me.GetSuffixes()
						checkName = Me.RemoveSuffixes(checkName, removeSuffixes)
						checkCaption = Me.RemoveSuffixes(checkCaption, removeSuffixes)
						checkCaption2 = Me.RemoveSuffixes(checkCaption2, removeSuffixes)

						Dim removePrefixes() As String = Me.GetPrefixes()
						checkName = Me.RemovePrefixes(checkName, removePrefixes)
						checkCaption = Me.RemovePrefixes(checkCaption, removePrefixes)
						checkCaption2 = Me.RemovePrefixes(checkCaption2, removePrefixes)

						checkName = Me.ReplaceEquivalentStringsInColumnName(checkName)
						checkCaption = Me.ReplaceEquivalentStringsInColumnName(checkCaption)
						checkCaption2 = Me.ReplaceEquivalentStringsInColumnName(checkCaption2)

						' Stripping can empty a name, for example "id" loses the suffix "id". This
						' check keeps empty strings from matching everything through StartsWith
						' and EndsWith.
						If Len(checkName) > 0 AndAlso Len(checkCaption) > 0 AndAlso Len(checkCaption2) > 0 Then
							If checkName = checkCaption OrElse checkName = checkCaption2 Then
								If curRank > 2 Then
									foundCol = c
									curRank = 2
								ElseIf curRank = 2 Then
									' Two equally good rank-2 candidates make the match ambiguous.
									' curRank stays 2, so later rank-2 or rank-3 hits cannot
									' revive it, but a later exact match still can.
									foundCol = Nothing
								End If
							ElseIf checkName.EndsWith(checkCaption) OrElse checkName.EndsWith(checkCaption2) OrElse checkCaption.EndsWith(checkName) OrElse checkCaption2.EndsWith(checkName) Then
								If curRank > 3 Then
									foundCol = c
									curRank = 3
								ElseIf curRank = 3 Then
									foundCol = Nothing
								End If
							ElseIf checkName.StartsWith(checkCaption) OrElse checkName.StartsWith(checkCaption2) OrElse checkCaption.StartsWith(checkName) OrElse checkCaption2.StartsWith(checkName) Then
								If curRank > 3 Then
									foundCol = c
									curRank = 3
								ElseIf curRank = 3 Then
									foundCol = Nothing
								End If
							End If
						End If

					End If

				End If

			Next

		End If

		Return foundCol


	End Function

	Protected Overridable Function RemoveAllNonStdChars(ByVal ColumnName As String) As String
		Return FENSALIXGeneralRegExLibrary.NonStandardCharsRegEx.Replace(ColumnName, "")
	End Function

	Protected Overridable Function GetSuffixes() As String()
		Return New String() {"s", "ID", "No", "Code", "Count", "Number", "Num", "Date", "Time", "Percentage", "Percent", "Total", "Formatted", "Amount", "Value"}
	End Function
	''' <summary>
	''' Each suffix is removed at most once, in array order. For example, "orderdates" loses "s",
	''' then "date", leaving "order".
	''' </summary>
	Protected Overridable Function RemoveSuffixes(ByVal ColumnName As String, ByVal ParamArray Suffixes() As String) As String
		For Each suffix In Suffixes
			ColumnName = Me.RemoveSuffix(ColumnName, suffix)
		Next
		Return ColumnName
	End Function
	Protected Overridable Function RemoveSuffix(ByVal ColumnName As String, ByVal Suffix As String) As String
		Dim B As Boolean = ColumnName.ToLower.EndsWith(Suffix.ToLower)
		If B Then ColumnName = ColumnName.Substring(0, Len(ColumnName) - Len(Suffix))
		Return ColumnName
	End Function

	Protected Overridable Function GetPrefixes() As String()
		Return New String() {"Total", "AmountOf", "TimeOf", "DateOf", "Time", "Date", "CountOf", "NumberOf", "NumOf", "ValueOf", "Is", "Has", "Does", "Percentage", "Percent", "Formatted"}
	End Function
	Protected Overridable Function RemovePrefixes(ByVal ColumnName As String, ByVal ParamArray Prefixes() As String) As String
		For Each suffix In Prefixes
			ColumnName = Me.RemovePrefix(ColumnName, suffix)
		Next
		Return ColumnName
	End Function
	''' <summary>
	''' Strips the prefix from the start. The parameter is named Suffix but holds a prefix.
	''' </summary>
	Protected Overridable Function RemovePrefix(ByVal ColumnName As String, ByVal Suffix As String) As String
		Dim B As Boolean = ColumnName.ToLower.StartsWith(Suffix.ToLower)
		If B Then ColumnName = ColumnName.Substring(Len(Suffix))
		Return ColumnName
	End Function

	''' <summary>
	''' The replacement is case-sensitive, so it relies on callers passing lowercased names. For
	''' example, "learnername" becomes "studentdescription".
	''' </summary>
	Protected Overridable Function ReplaceEquivalentStringsInColumnName(ByVal ColumnName As String) As String
		Return ColumnName.Replace("offering", "course").Replace("learner", "student").Replace("name", "description")
	End Function

End Class

''' <summary>
''' Holds an old and new name pair, used both for caller-supplied rename rules and for entries in
''' the repair log.
''' </summary>
Public Class RenamedColumn

	Public From As String
	Public [To] As String
End Class
