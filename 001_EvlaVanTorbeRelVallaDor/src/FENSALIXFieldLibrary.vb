' Maps column metadata to editor control types, default display widths, display format strings and
' aggregate choices, and pulls column names and aggregate functions out of expression text. Type
' names stored as strings are resolved to System.Type by FENSALIXConvertDataTypeFromString, which
' the control-type, width, format and aggregate helpers all feed from. Most members are shared and
' stateless. The width and caption helpers instead call GetInstance() and run Overridable Core
' methods on the instance it returns, so a derived library can change those results. The only
' shared mutable setting is UseNewLookupSearchByDefault, which every GetControlType overload that
' meets a lookup column reads.
#Region " Imports "

Imports EvlaVan.TorbeRel.VallaDor.DataAccess


#End Region

#Region " FENSALIXFieldLibrary "

''' <summary>
''' The shared width and caption entry points go through GetInstance(), inherited from the base
''' class, and call the Overridable ...Core methods below on whatever instance it returns; override
''' those Core methods to change widths or caption naming.
''' </summary>
Public Class FENSALIXFieldLibrary
	Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXFieldLibrary)


#Region " Constructors "

	''' <summary>
	''' The parameterless form passes False for UseAsLocalInstance to the base constructor.
	''' </summary>
	Public Sub New()
		MyBase.New(False)
	End Sub


	Public Sub New(ByVal UseAsLocalInstance As Boolean)
		MyBase.New(UseAsLocalInstance)
	End Sub


#End Region


#Region " FENSALIXConvertDataTypeFromString(DataType) "

	''' <summary>
	''' Resolves a stored type name to a System.Type, or returns Nothing when the name is empty or
	''' cannot be resolved; it never throws for an unknown name because every Type.GetType call
	''' passes throwOnError False. The ten common primitive names are matched case-insensitively
	''' before any reflection lookup is tried.
	''' </summary>
	Public Shared Function FENSALIXConvertDataTypeFromString(ByVal DataType As String) As System.Type
		If Len(DataType) = 0 Then
			Return Nothing

		ElseIf String.Compare(DataType, "System.String", StringComparison.OrdinalIgnoreCase) = 0 Then
			Return GetType(String)

		ElseIf String.Compare(DataType, "System.Int32", StringComparison.OrdinalIgnoreCase) = 0 Then
			Return GetType(Integer)

		ElseIf String.Compare(DataType, "System.Byte", StringComparison.OrdinalIgnoreCase) = 0 Then
			Return GetType(Byte)

		ElseIf String.Compare(DataType, "System.Boolean", StringComparison.OrdinalIgnoreCase) = 0 Then
			Return GetType(Boolean)

		ElseIf String.Compare(DataType, "System.Guid", StringComparison.OrdinalIgnoreCase) = 0 Then
			Return GetType(Guid)

		ElseIf String.Compare(DataType, "System.DateTime", StringComparison.OrdinalIgnoreCase) = 0 Then
			Return GetType(DateTime)

		ElseIf String.Compare(DataType, "System.Decimal", StringComparison.OrdinalIgnoreCase) = 0 Then
			Return GetType(Decimal)

		ElseIf String.Compare(DataType, "System.TimeSpan", StringComparison.OrdinalIgnoreCase) = 0 Then
			Return GetType(TimeSpan)

		ElseIf String.Compare(DataType, "System.Single", StringComparison.OrdinalIgnoreCase) = 0 Then
			Return GetType(Single)

		ElseIf String.Compare(DataType, "System.Double", StringComparison.OrdinalIgnoreCase) = 0 Then
			Return GetType(Double)

		Else
			' Parentheses are turned into square brackets before the lookup, so generic type
			' arguments written with round brackets reach Type.GetType in its bracket syntax.
			DataType = DataType.Replace("(", "[") ' means that we'll get an array as a type (e.g. IEnumerable[String])
			DataType = DataType.Replace(")", "]")

			' The fallbacks run in a fixed order: exact name, then "System."-prefixed, then
			' case-insensitive, then prefixed and case-insensitive. For example "Int64" fails the
			' first lookup and is found as System.Int64, while "system.int16" skips the prefixed
			' tries and is found by the case-insensitive one.
			Dim MyTypeX As type = type.GetType(DataType, False)

			If MyTypeX Is Nothing AndAlso DataType.StartsWith("System.", StringComparison.OrdinalIgnoreCase) = False Then
				MyTypeX = type.GetType("System." & DataType, False)
			End If

			If MyTypeX Is Nothing Then
				MyTypeX = type.GetType(DataType, false, true)
			End If

			If MyTypeX Is Nothing AndAlso DataType.StartsWith("System.", StringComparison.OrdinalIgnoreCase) = False Then
				MyTypeX = type.GetType("System." & DataType, False, True)
			End If

			Return MyTypeX
		End If
	End Function


#End Region

	#Region " GetControlType(AvailableColumn) "

	''' <summary>
	''' Returns NotSpecified for a Nothing column. DateTimeOptions is only read when the column
	''' resolves to DateTime, so a TimeSpan column always goes through with Unspecified and ends up
	''' as TimeWithSeconds. DBIsRequired is passed on so optional Boolean columns can get a nullable
	''' tick box.
	''' </summary>
	Public Shared Function GetControlType(ByVal AvailableColumn As ICCCAvailableColumn) As FENSALIXFieldType
		If AvailableColumn Is Nothing Then
			Return FENSALIXFieldType.NotSpecified
		End If

		Dim UserDefinedType As System.Type = GetFieldType(AvailableColumn)
		Dim DateTimeOptions As DateTimeOptions = DateTimeOptions.Unspecified

		If UserDefinedType Is GetType(DateTime) Then
			If AvailableColumn.DateTimeOptions.HasValue Then
				DateTimeOptions = AvailableColumn.DateTimeOptions.Value
			End If
		End If

		Return GetControlType(UserDefinedType, DateTimeOptions, AvailableColumn.LookupType, AvailableColumn.DBIsRequired)
	End Function


	#End Region

	#Region " GetFieldType(Column) "

	''' <summary>
	''' Columns whose name starts with "UserDefined" prefer UICodeDataType and use CodeDataType only
	''' when UICodeDataType is blank; all other columns use CodeDataType alone and get Nothing when
	''' it is empty or unresolvable.
	''' </summary>
	Public Shared Function GetFieldType(AvailableColumn As ICCCAvailableColumn) As Type

		Dim UserDefinedType As System.Type = Nothing
		
		If FENSALIXFieldLibrary.IsUserDefinedField(AvailableColumn.ColumnName)
			If FENSALIXBlankLibrary.IsBlank(AvailableColumn.UICodeDataType)
				UserDefinedType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(AvailableColumn.CodeDataType)
			Else
				UserDefinedType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(AvailableColumn.UICodeDataType)
			End If
		Else
			If Len(AvailableColumn.CodeDataType) > 0
				UserDefinedType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(AvailableColumn.CodeDataType)
			End If
		End If

		Return UserDefinedType
	End Function


	#End Region

	#Region " IsUserDefinedField(DataSourceColumnName) "

	''' <summary>
	''' A Nothing or empty name gives False; the "UserDefined" prefix is compared
	''' case-insensitively.
	''' </summary>
	Public Shared Function IsUserDefinedField(DataSourceColumnName As String) As Boolean
		Return (Len(DataSourceColumnName) > 0 AndAlso DataSourceColumnName.StartsWith("UserDefined", StringComparison.OrdinalIgnoreCase))
	End Function


	#End Region


	#Region " GetControlType "

	''' <summary>
	''' Chooses the editor for one side of a filter. Only a hard-coded value looks at the operator
	''' and the data type; the other expression kinds map straight to their own field types. IsBlank
	''' operators need no value editor, so they give NotSpecified. Like operators always take free
	''' text. In-list operators get a multi-select lookup only when LookupType has a value,
	''' otherwise text. Every other operator falls through to the data-type rules.
	''' </summary>
	Public Shared Function GetControlType(ByVal DataType As Type, ByVal DateTimeOptions As DateTimeOptions, ByVal LookupType As LookupType?, ByVal op As FilterOperator, ByVal ExpressionType As ColumnType) As FENSALIXFieldType
		FensalixCheck.CheckNotNothing(ExpressionType, "ExpressionType")

		Select Case ExpressionType
			Case ColumnType.HardCodedValue
				Select Case op
					Case FilterOperator.OperatorIsBlank,
					     FilterOperator.OperatorNotIsBlank
						Return FENSALIXFieldType.NotSpecified

					Case FilterOperator.OperatorLike,
					     FilterOperator.OperatorNotLike
						Return FENSALIXFieldType.Text

					Case FilterOperator.OperatorInList,
					     FilterOperator.OperatorNotInList
						If LookupType.HasValue Then
							Return FENSALIXFieldType.LookupMultiSelect
						Else
							Return FENSALIXFieldType.Text
						End If

					Case Else
						Return FENSALIXFieldLibrary.GetControlType(DataType, DateTimeOptions, LookupType)
				End Select

			Case ColumnType.DBColumn
				Return FENSALIXFieldType.ColumnList

			Case ColumnType.List
				Return FENSALIXFieldType.FilterList

			Case ColumnType.ExpressionColumn
				Return FENSALIXFieldType.Expression

			Case ColumnType.SQLOnlyExpressionColumn
				Return FENSALIXFieldType.SQLExpression

			Case Else
				Return FENSALIXFieldType.NotSpecified
		End Select

	End Function


	''' <summary>
	''' Passes Nothing for DBIsRequired, so a Boolean type always gets the plain TickBox here.
	''' </summary>
	Public Shared Function GetControlType(ByVal typ As System.Type, ByVal DateTimeOptions As DateTimeOptions, ByVal LookupType As LookupType?) As FENSALIXFieldType
		Return FENSALIXFieldLibrary.GetControlType(typ, DateTimeOptions, LookupType, Nothing)
	End Function


	''' <summary>
	''' Shared by every caller. It decides whether a lookup column gets LookupSearch (True, the
	''' default) or Lookup.
	''' </summary>
	Public Shared Property UseNewLookupSearchByDefault As Boolean = True

	''' <summary>
	''' The lookup check comes first, so a lookup column gets a lookup control whatever its data
	''' type; for example, an Int32 lookup gives LookupSearch and not Number.
	''' </summary>
	Public Shared Function GetControlType(ByVal typ As System.Type, 
	                                      ByVal DateTimeOptions As DateTimeOptions, 
	                                      ByVal LookupType As LookupType?,
	                                      ByVal DBIsRequired as Boolean?) As FENSALIXFieldType
		If LookupType.HasValue Then
			If UseNewLookupSearchByDefault Then
				Return FENSALIXFieldType.LookupSearch
			Else
				Return FENSALIXFieldType.Lookup
			End If

		ElseIf typ Is GetType(Boolean) Then
			' Only an explicit DBIsRequired of False gives the nullable tick box; Nothing or True
			' gives TickBox.
			If DBIsRequired.HasValue AndAlso DBIsRequired.Value = False Then
				Return FENSALIXFieldType.TickBoxNullable
			Else
				Return FENSALIXFieldType.TickBox
			End If

		ElseIf typ Is GetType(Date) Then
			' DateAndTime, Unspecified and any other unlisted option all fall to the
			' minute-precision DateTime control.
			Select Case DateTimeOptions
				Case DateTimeOptions.DateOnly
					Return FENSALIXFieldType.Date

				Case DateTimeOptions.TimeOnly
					Return FENSALIXFieldType.Time

				Case DateTimeOptions.TimeOnlyWithSeconds,
					 DateTimeOptions.TimeOnlyWithMilliseconds
					Return FENSALIXFieldType.TimeWithSeconds

				Case DateTimeOptions.DateAndTimeWithSeconds,
					 DateTimeOptions.DateAndTimeWithMilliseconds
					Return FENSALIXFieldType.DateTimeWithSeconds

				Case Else
					Return FENSALIXFieldType.DateTime
			End Select

		ElseIf typ Is GetType(TimeSpan) Then
			' Every option except TimeOnly, including Unspecified, shows seconds for a TimeSpan.
			Select Case DateTimeOptions
				Case DateTimeOptions.TimeOnly
					Return FENSALIXFieldType.Time

				Case DateTimeOptions.TimeOnlyWithSeconds,
				     DateTimeOptions.TimeOnlyWithMilliseconds

					Return FENSALIXFieldType.TimeWithSeconds

				Case else
					Return FENSALIXFieldType.TimeWithSeconds
			End Select

		ElseIf typ Is GetType(Byte) OrElse
		       typ Is GetType(Short) OrElse
		       typ Is GetType(Integer) OrElse
		       typ Is GetType(Long) Then
			Return FENSALIXFieldType.Number

		ElseIf typ Is GetType(Decimal) OrElse
		       typ Is GetType(Single) OrElse
		       typ Is GetType(Double) Then
			Return FENSALIXFieldType.NumberWithDecimals

		Else
			' String, Guid, any other type and a Nothing type all end here as Text, because a
			' Nothing type fails every Is test above.
			Return FENSALIXFieldType.Text

		End If

	End Function


	''' <summary>
	''' Nothing for the DateTimeOptions argument becomes the enum's zero value, and Nothing for
	''' LookupType means no lookup.
	''' </summary>
	Public Shared Function GetControlType(ByVal typ As System.Type) As FENSALIXFieldType
		Return GetControlType(typ, Nothing, Nothing)
	End Function


#End Region
	#Region " GetColumn "

	''' <summary>
	''' Same search as FindColumn, but throws FENSALIXTechnicalException when no column matches.
	''' </summary>
	Public Shared Function GetColumn(ByVal Table As System.Data.DataTable, ByVal ColumnName As String) As System.Data.DataColumn
		Dim col As System.Data.DataColumn = FindColumn(Table, ColumnName)

		If col IsNot Nothing Then
			Return col
		Else
			Throw New FENSALIXTechnicalException("Column '" & ColumnName & "' could not be located in the list of columns")
		End If
	End Function


	#End Region
	#Region " FindColumn "

	''' <summary>
	''' Asks FENSALIXDataSetLibrary first and only falls back to a case-insensitive scan of
	''' Table.Columns when that returns Nothing; the first matching column wins.
	''' </summary>
	Public Shared Function FindColumn(ByVal Table As System.Data.DataTable, ByVal ColumnName As String) As System.Data.DataColumn
		Dim Column As System.Data.DataColumn = Nothing
		Column = FENSALIXDataSetLibrary.FindColumn(Table, ColumnName, True)

		If Column Is Nothing Then
			For Each ColumnX As System.Data.DataColumn In Table.Columns
				If String.Compare(ColumnX.ColumnName, ColumnName, StringComparison.OrdinalIgnoreCase) = 0 Then
					Column = ColumnX
					Exit For
				End If
			Next
		End If

		Return Column
	End Function


	#End Region

	#Region " GuessColumnWidth(col, MakeFieldWider) "

	''' <summary>
	''' An explicit ColumnWidth always wins. Otherwise the larger of the value width and the caption
	''' width is used. For example, a string column with MaxTextLength 50 gives a value width of
	''' 145, and the caption "Amount" gives 51, so the result is 145.
	''' </summary>
	Public Shared Function GuessColumnWidth(ByVal col As ICCCAvailableColumn, ByVal MakeFieldWider As Boolean) As Integer
		
		if not col.ColumnWidth is nothing
			Return col.ColumnWidth
		End If

		Dim ValueWidth As Integer = GuessColumnWidthForText(col, MakeFieldWider)
		Dim CaptionWidth As Integer = FENSALIXFieldLibrary.GuessColumnWidthForCaption(col.Caption)

		Dim GuessedWidth As Integer
		If ValueWidth > CaptionWidth Then
			GuessedWidth = ValueWidth
		Else
			GuessedWidth = CaptionWidth
		End If

		' Zero becomes 100 and anything under 10 is raised to 10, so the result is never below 10.
		If GuessedWidth = 0 Then
			GuessedWidth = 100
		End If

		If GuessedWidth < 10 Then
			GuessedWidth = 10
		End If

		Return GuessedWidth
	End Function


	#End Region
	#Region " GuessColumnWidthForCaption(Caption) "

	''' <summary>
	''' A Nothing font is treated as 8 points, the size at which the character table is measured;
	''' other fonts scale by SizeInPoints.
	''' </summary>
	Public Shared Function GuessColumnWidthForCaption(ByVal Caption As String, CaptionFont As System.Drawing.Font) As Integer
		Dim fontPoint As Single = 8
		If Not CaptionFont Is Nothing Then
			fontPoint = CaptionFont.SizeInPoints
		End If

		Return GetInstance().GuessColumnWidthForCaptionCore(Caption, fontPoint)
	End Function

	Public Shared Function GuessColumnWidthForCaption(ByVal Caption As String) As Integer
		Return GetInstance().GuessColumnWidthForCaptionCore(Caption, Nothing)
	End Function


	''' <summary>
	''' Each caption line is measured separately and the widest one is kept, so a two-line caption
	''' sizes to its longer line. An empty caption measures 0. A fixed 10 is then added, so the
	''' result is at least 10.
	''' </summary>
	Protected Overridable Function GuessColumnWidthForCaptionCore(ByVal Caption As String, fontPoint as Single?) As Integer
		If Not fontPoint.HasValue
			fontPoint = 8
		End If

		Dim BestWidth As Integer? = Nothing

		If Len(Caption) > 0 Then
			' CR LF is listed before the lone CR and LF separators so a Windows line break splits
			' once; empty entries from blank lines are dropped.
			Dim CaptionLines As String() = caption.Split(new String() {ControlChars.CrLf, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)

			If CaptionLines IsNot Nothing AndAlso 
			   CaptionLines.Length > 0 Then
				For Each Line In CaptionLines
					Dim Width As Integer = GetColumnWidthForCaption(Line, fontPoint)

					If Not BestWidth.HasValue OrElse
					Width > BestWidth.Value Then
						BestWidth = Width
					End If
				Next
			End If
		End If

		If Not BestWidth.HasValue Then
			BestWidth = 0
		End If

		BestWidth += 10
		Return BestWidth
	End Function


	''' <summary>
	''' Adds up the per-character widths, scales by fontPoint/8 and adds 3, then converts to Integer
	''' with rounding. For "Amount" at 8 points: 37.708 + 3 = 40.708, which gives 41, and the Core
	''' caller adds 10 for 51. At 12 points the total is 37.708 × 1.5 + 3 = 59.56, which gives 60.
	''' </summary>
	Protected Function GetColumnWidthForCaption(ByVal Caption As String, fontPoint As Single) as Integer
		Dim ActualWidth as Single
		For i As Integer = 0 To Caption.Length - 1
			Dim c As Char = Caption(i)
			Dim CharWidth as Single = GetWidthOfCharForDefaultFont(c)
			ActualWidth += CharWidth
		Next

		ActualWidth *= (fontPoint / 8)
		ActualWidth += 3

		Return ActualWidth
	End Function


	''' <summary>
	''' Gives the width of one character at the 8-point baseline that GetColumnWidthForCaption
	''' scales. Any character not listed, including accented and non-ASCII characters, counts as 6.
	''' </summary>
	Protected Function GetWidthOfCharForDefaultFont(c as Char) as Single
		Select Case c
			Case " "c
				Return 3.432292F
			Case "!"c
				Return 3.645833F
			Case """"c
				Return 4.411458F
			Case "#"c
				Return 7.994789F
			Case "$"c
				Return 5.999998F
			Case "%"c
				Return 10.72916F
			Case "&"c
				Return 7.401039F
			Case "'"c
				Return 2.317708F
			Case "("c
				Return 4.208333F
			Case ")"c
				Return 4.208333F
			Case "*"c
				Return 5.999998F
			Case "+"c
				Return 7.994789F
			Case ","c
				Return 3.328125F
			Case "-"c
				Return 3.989583F
			Case "."c
				Return 3.328125F
			Case "/"c
				Return 4.197917F
			Case "0"c
				Return 5.999998F
			Case "1"c
				Return 5.999998F
			Case "2"c
				Return 5.999998F
			Case "3"c
				Return 5.999998F
			Case "4"c
				Return 5.999998F
			Case "5"c
				Return 5.999998F
			Case "6"c
				Return 5.999998F
			Case "7"c
				Return 5.999998F
			Case "8"c
				Return 5.999998F
			Case "9"c
				Return 5.999998F
			Case ":"c
				Return 3.885417F
			Case ";"c
				Return 3.885417F
			Case "<"c
				Return 7.994789F
			Case "="c
				Return 7.994789F
			Case ">"c
				Return 7.994789F
			Case "?"c
				Return 5.203123F
			Case "@"c
				Return 9.989581F
			Case "A"c
				Return 6.588539F
			Case "B"c
				Return 6.473956F
			Case "C"c
				Return 6.598956F
			Case "D"c
				Return 7.453123F
			Case "E"c
				Return 6.161456F
			Case "F"c
				Return 5.729164F
			Case "G"c
				Return 7.333331F
			Case "H"c
				Return 7.416664F
			Case "I"c
				Return 4.098958F
			Case "J"c
				Return 4.578125F
			Case "K"c
				Return 6.458331F
			Case "L"c
				Return 5.468748F
			Case "M"c
				Return 8.463539F
			Case "N"c
				Return 7.333331F
			Case "O"c
				Return 7.770831F
			Case "P"c
				Return 6.057289F
			Case "Q"c
				Return 7.770831F
			Case "R"c
				Return 6.817706F
			Case "S"c
				Return 6.119789F
			Case "T"c
				Return 6.416664F
			Case "U"c
				Return 7.203123F
			Case "V"c
				Return 6.557289F
			Case "W"c
				Return 9.906247F
			Case "X"c
				Return 6.380206F
			Case "Y"c
				Return 6.328123F
			Case "Z"c
				Return 6.140623F
			Case "["c
				Return 4.208333F
			Case "\"c
				Return 4.197917F
			Case "]"c
				Return 4.208333F
			Case "^"c
				Return 7.994789F
			Case "_"c
				Return 5.999998F
			Case "`"c
				Return 5.999998F
			Case "a"c
				Return 5.765623F
			Case "b"c
				Return 6.072914F
			Case "c"c
				Return 5.067706F
			Case "d"c
				Return 6.072914F
			Case "e"c
				Return 5.781248F
			Case "f"c
				Return 3.5F
			Case "g"c
				Return 6.072914F
			Case "h"c
				Return 6.124998F
			Case "i"c
				Return 2.510417F
			Case "j"c
				Return 3.09375F
			Case "k"c
				Return 5.473956F
			Case "l"c
				Return 2.510417F
			Case "m"c
				Return 9.229164F
			Case "n"c
				Return 6.124998F
			Case "o"c
				Return 5.963539F
			Case "p"c
				Return 6.072914F
			Case "q"c
				Return 6.072914F
			Case "r"c
				Return 3.958333F
			Case "s"c
				Return 4.901039F
			Case "t"c
				Return 3.677083F
			Case "u"c
				Return 6.124998F
			Case "v"c
				Return 5.473956F
			Case "w"c
				Return 8.156247F
			Case "x"c
				Return 5.437498F
			Case "y"c
				Return 5.473956F
			Case "z"c
				Return 4.880206F
			Case "{"c
				Return 5.281248F
			Case "|"c
				Return 4.197917F
			Case "}"c
				Return 5.281248F
			Case "~"c
				Return 7.994789F
			Case Else
				Return 6.000000F
		End Select
	End Function


	#End Region
	#Region "  GuessColumnWidthForText(col, MakeFieldWider) "

	''' <summary>
	''' Returns 50 when CodeDataType is empty or cannot be resolved. DateTimeOptions is only passed
	''' on for DateTime columns, and a missing MaxTextLength becomes 0, which the Core method treats
	''' as 50.
	''' </summary>
	Public Shared Function GuessColumnWidthForText(ByVal col As ICCCAvailableColumn, ByVal MakeFieldWider As Boolean) As Integer
		Dim DataType As System.Type = Nothing

		If Len(Col.CodeDataType) > 0 Then
			DataType = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(col.CodeDataType)
		End If

		If DataType IsNot Nothing Then
			Dim DateTimeOptions As DateTimeOptions = DateTimeOptions.Unspecified

			If DataType Is GetType(DateTime) Then
				If col.DateTimeOptions.HasValue Then
					DateTimeOptions = col.DateTimeOptions.Value
				End If
			End If

			Dim MaxTextLength As Integer = 0
			If col.MaxTextLength.HasValue Then
				MaxTextLength = col.MaxTextLength.Value
			End If

			Return GuessColumnWidthForText(DataType, MaxTextLength, DateTimeOptions, MakeFieldWider)
		Else
			Return 50
		End If
	End Function


	''' <summary>
	''' Routes through GetInstance() so an overriding GuessColumnWidthForTextCore takes effect.
	''' </summary>
	Public Shared Function GuessColumnWidthForText(ByVal DataType As System.Type, 
	                                               ByVal MaxTextLength As Integer, 
	                                               ByVal DateTimeOptions As DateTimeOptions, 
	                                               ByVal MakeFieldWider As Boolean) As Integer
		return GetInstance().GuessColumnWidthForTextCore(DataType, MaxTextLength, DateTimeOptions, MakeFieldWider)
	End Function


	''' <summary>
	''' DataType must not be Nothing, because its Name is read at once. Name is the short type name,
	''' so Int32, Decimal, Double and Guid all reach Case Else and get 60, or 100 when widened.
	''' </summary>
	Protected Overridable Function GuessColumnWidthForTextCore(ByVal DataType As System.Type, 
	                                                           ByVal MaxTextLength As Integer, 
	                                                           ByVal DateTimeOptions As DateTimeOptions, 
	                                                           ByVal MakeFieldWider As Boolean) As Integer
		Const MinimumWidth_bool As Integer = 20

		Dim DataTypeName As String = DataType.Name.ToLower.Replace("system.", "")

		Select Case DataTypeName
			Case "string"
				' The length is clamped to 10..70 and 0 or less means 50, so the string width
				' stays between 55 and 182 before widening.
				If MaxTextLength <= 0 Then MaxTextLength = 50
				If MaxTextLength > 70 Then MaxTextLength = 70
				If MaxTextLength <= 10 Then MaxTextLength = 10

				' Grows logarithmically plus linearly. For 50: Log10(50/1.5 + 2) × 50 = 77.4,
				' rounded to 77, plus 75, minus 7, gives 145. For 10 it gives 47 + 15 − 7 = 55.
				' For 70 it gives 84 + 105 − 7 = 182.
				Dim ActualWidth As Integer = CInt(Math.Log(MaxTextLength / 1.5 + 2, 10) * 50) + CInt(MaxTextLength * 1.5) - 7

				If MakeFieldWider = True Then
					' The product is a Double and is rounded on return; 145 × 1.5 = 217.5 rounds
					' to 218.
					Return ActualWidth * 1.5
				Else
					Return ActualWidth
				End If

			Case "date", "datetime", "timespan"
				If MakeFieldWider Then
					' The widened table gives DateAndTime its own width of 145. In the narrow
					' table it shares the Case Else width of 110 with seconds and Unspecified.
					Select Case DateTimeOptions
						Case DateTimeOptions.DateOnly
							Return 91

						Case DateTimeOptions.TimeOnly
							Return 55

						Case DateTimeOptions.TimeOnlyWithSeconds,
						     DateTimeOptions.TimeOnlyWithMilliseconds

							Return 74

						Case DateTimeOptions.DateAndTime
							Return 145

						Case DateTimeOptions.DateAndTimeWithSeconds,
						     DateTimeOptions.DateAndTimeWithMilliseconds

							Return 162

						Case Else
							Return 145
					End Select
				Else
					Select Case DateTimeOptions
						Case DateTimeOptions.DateOnly
							Return 80

						Case DateTimeOptions.TimeOnly
							Return 50

						Case DateTimeOptions.TimeOnlyWithSeconds,
						     DateTimeOptions.TimeOnlyWithMilliseconds

							Return 65

						Case Else
							Return 110
					End Select
				End If

			Case "boolean"
				Return MinimumWidth_bool

			Case "byte"
				Return 50

			Case Else
				If MakeFieldWider Then
					Return 100
				Else
					Return 60
				End If

		End Select
	End Function


	#End Region

	#Region " ChangeDBColumnNameToCaption(DBName) "

	''' <summary>
	''' Routes through GetInstance() so a derived library can override the naming in
	''' ChangeDBColumnNameToCaptionCore.
	''' </summary>
	Public Shared Function ChangeDBColumnNameToCaption(ByVal DBName As String) As String
		Return GetInstance().ChangeDBColumnNameToCaptionCore(DBName)
	End Function


	Protected Overridable Function ChangeDBColumnNameToCaptionCore(ByVal DBName As String) As String
		Return FENSALIXStringLibrary.ChangeNameToFriendlyName(DBName)
	End Function


	#End Region
	#Region " GetFormat "

	''' <summary>
	''' Priority order: an explicit TextFieldFormat, then a pattern from DateTimeOptions, then a
	''' default pattern for DateTime or TimeSpan code types. Any other column without a format gives
	''' Nothing, as does a Nothing ColumnInfo.
	''' </summary>
	Public Shared Function GetFormat(ByVal ColumnInfo As ICCCAvailableColumn) As String
	
		' Held as Object so that Len works on it whether it is Nothing or a string; the value
		' returned is always a string or Nothing.
		Dim Format As Object = Nothing 'String

		If ColumnInfo IsNot Nothing Then
			If Len(ColumnInfo.TextFieldFormat) <> 0 Then
				Format = ColumnInfo.TextFieldFormat
			End If

			If Len(Format) = 0 Then
				If ColumnInfo.DateTimeOptions.HasValue Then
					Format = GetDateFormat(ColumnInfo.DateTimeOptions)
				ElseIf FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(ColumnInfo.CodeDataType) Is GetType(DateTime) Then
					Format = GetDateFormat(DateTimeOptions.Unspecified)
				ElseIf FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(ColumnInfo.CodeDataType) Is GetType(TimeSpan) Then
					Format = GetDateFormat(DateTimeOptions.TimeOnlyWithSeconds)
				End If
			End If
		End If

		Return Format
	End Function

	''' <summary>
	''' A FENSALIXDataColumn uses its own overload. Otherwise the column info is looked up by name
	''' in its FENSALIXDataTable, with a plain DateTime column falling back to the default date
	''' pattern. Columns outside a FENSALIXDataTable give Nothing.
	''' </summary>
	Public Shared Function GetFormat(ByVal col As System.Data.DataColumn) As String

		Dim asFENSALIXDataColumn = TryCast(col, FENSALIXDataColumn)
		if asFENSALIXDataColumn isNot Nothing
			Return GetFormat(asFENSALIXDataColumn)
		Else
			Dim asFENSALIXDataTable = TryCast(col.Table, FENSALIXDataTable)
			If asFENSALIXDataTable IsNot Nothing Then
				Dim ColumnInfo As ICCCAvailableColumn = asFENSALIXDataTable.FindColumnInfo(Nothing, col.ColumnName)

				If ColumnInfo IsNot Nothing Then
					Return GetFormat(ColumnInfo)
				ElseIf col.DataType Is GetType(DateTime) then
					Return GetDateFormat(DateTimeOptions.Unspecified)
				End If

				return Nothing
			End If
		End If

		Return Nothing
	End Function

	''' <summary>
	''' A report layout format overrides the data source format, except when it starts with
	''' "{SelectionColumn", "{Line" or "{Header"; those are ignored here so the data source column's
	''' format is used instead.
	''' </summary>
	Public Shared Function GetFormat(ByVal col As FENSALIXDataColumn) As String
		FensalixCheck.CheckNotNothing(col, "col")

		Dim Format As Object = Nothing '(String)

		Dim ColumnInfo As ICCCAvailableColumn = col.DataSourceColumnInfo
		Dim LayoutColumnInfo As ICCCAvailableColumn = col.ReportColumnInfo

		If LayoutColumnInfo IsNot Nothing AndAlso Len(LayoutColumnInfo.TextFieldFormat) <> 0 AndAlso 
		   (LayoutColumnInfo.TextFieldFormat.ToString.StartsWith("{SelectionColumn") = False AndAlso 
		    LayoutColumnInfo.TextFieldFormat.ToString.StartsWith("{Line") = False AndAlso 
		    LayoutColumnInfo.TextFieldFormat.ToString.StartsWith("{Header") = False ) Then

			Format = LayoutColumnInfo.TextFieldFormat

		End If

		If Len(Format) = 0 AndAlso Not ColumnInfo Is Nothing Then
			Format = GetFormat(ColumnInfo)
		End If

		Return Format
	End Function

	''' <summary>
	''' Compares exactly and case-sensitively against the two time-only patterns from GetDateFormat
	''' plus the millisecond pattern.
	''' </summary>
	Public Shared Function GetIsTimeOnlyDateFormat(ByVal FormatString As String) As Boolean
		If FormatString = "HH:mm" OrElse
		   FormatString = "HH:mm:ss" OrElse
		   FormatString = "HH:mm:ss.fff" Then
			Return True
		Else
			Return False

		End If
	End Function


	''' <summary>
	''' Options without their own case, including Unspecified and both millisecond variants, get the
	''' minute-precision date-and-time pattern.
	''' </summary>
	Public Shared Function GetDateFormat(ByVal options As DateTimeOptions) As String
		Select Case options
			Case DateTimeOptions.DateOnly
				Return "dd/MM/yyyy"
			Case DateTimeOptions.TimeOnly
				Return "HH:mm"
			Case DateTimeOptions.TimeOnlyWithSeconds
				Return "HH:mm:ss"
			Case DateTimeOptions.DateAndTime
				Return "dd/MM/yyyy HH:mm"
			Case DateTimeOptions.DateAndTimeWithSeconds
				Return "dd/MM/yyyy HH:mm:ss"
			Case Else
				Return "dd/MM/yyyy HH:mm"
		End Select
	End Function


	#End Region
	#Region " GetNumberOfDecimals(Format) "

	''' <summary>
	''' Reads the decimal places from a .NET numeric format string. "N3" gives 3. "C", or a
	''' specifier whose digits do not parse such as "Nx", gives 2. Any "P" gives 0. "G" gives
	''' Nothing. A custom pattern counts the characters after its first dot, so "#,##0.00" gives 2
	''' and "0" gives 0. An empty format gives Nothing.
	''' </summary>
	Public Shared Function GetNumberOfDecimals(ByVal Format As String) As Integer?
		If Len(Format) > 0 Then
			Dim TypeChar As Char = Format.Chars(0)

			If String.Equals(TypeChar, "c", StringComparison.OrdinalIgnoreCase) OrElse
			   String.Equals(TypeChar, "f", StringComparison.OrdinalIgnoreCase) OrElse
			   String.Equals(TypeChar, "n", StringComparison.OrdinalIgnoreCase) Then
				Dim DecimalsString As String = Trim(Format.Substring(1))
				Dim NumDP As Integer?
				NumDP = Nothing

				Try
					If Len(DecimalsString) > 0 Then
						' CInt throws on non-numeric text; the catch turns that into the default
						' of 2 below.
						NumDP = CInt(DecimalsString)
					End If

				Catch ex As Exception
					NumDP = Nothing
				End Try

				If NumDP.HasValue Then
					Return NumDP.Value
				Else
					Return 2
				End If

			ElseIf String.Equals(TypeChar, "p", StringComparison.OrdinalIgnoreCase) Then
				Return 0

			ElseIf string.Equals(TypeChar, "g", StringComparison.OrdinalIgnoreCase) Then
				Return Nothing

			Else
				Dim PointIndex As Integer = Format.IndexOf("."C)
				If PointIndex = -1 Then
					Return 0

				Else
					Return Format.Substring(PointIndex + 1).Length

				End If
			End If

		Else
			Return Nothing
		End If
	End Function


	#End Region
	#Region " FormatValue(Row, col, UserSpecifiedFormat) "

	''' <summary>
	''' Passes no document parser, so the format string is used without rewriting.
	''' </summary>
	Public Shared Function FormatValue(ByVal Row As System.Data.DataRow, 
									   ByVal col As System.Data.DataColumn, 
									   ByVal UserSpecifiedFormat As String) As String
		return FormatValue(Row, col, UserSpecifiedFormat, Nothing)
	End Function


	''' <summary>
	''' A non-empty UserSpecifiedFormat replaces the column's own format. The parser, when given,
	''' may rewrite the chosen format before it is applied. With no format, the value is converted
	''' to a string, and Nothing becomes an empty string.
	''' </summary>
	Public Shared Function FormatValue(ByVal Row As System.Data.DataRow, 
									   ByVal col As System.Data.DataColumn, 
									   ByVal UserSpecifiedFormat As String, 
									   ByVal DocumentParser As FENSALIXDocumentParser) As String
		FensalixCheck.CheckNotNothing(Row, "Row")
		FensalixCheck.CheckNotNothing(col, "col")

		Dim DataItem As Object = FENSALIXDataSetLibrary.GetRowItemData(Row, col)
		Dim Format As String

		If Len(UserSpecifiedFormat) > 0 Then
			Format = UserSpecifiedFormat
		Else
			Format = GetFormat(col)
		End If

		If Len(Format) > 0 Then
			If DocumentParser IsNot Nothing Then
				Format = DocumentParser.FixValueFormattingForStringFormat(Format)
			End If

			Return FENSALIXDataTypeConverter.StringFormat(Format, DataItem)
		Else
			If DataItem IsNot Nothing Then
				Return FENSALIXDataTypeConverter.Convert(Of String)(DataItem)
			Else
				Return ""
			End If
		End If
	End Function


	''' <summary>
	''' Reads the value by DataViewColumnName and takes the format only from the view column's
	''' AvailableColumn, with no override parameter; unformatted values use ToString.
	''' </summary>
	Public Shared Function FormatValue(ByVal Row As System.Data.DataRow, ByVal col As FENSALIX_DataView_ColumnRow) As String
		FensalixCheck.CheckNotNothing(Row, "Row")
		FensalixCheck.CheckNotNothing(col, "col")

		Dim DataItem As Object = Row(col.DataViewColumnName)
		Dim Text As String

		Dim Format As String = GetFormat(col.AvailableColumn)

		If Len(Format) > 0 Then
			Text = FENSALIXDataTypeConverter.StringFormat(Format, DataItem)
		Else
			If DataItem IsNot Nothing Then
				Text = DataItem.ToString
			Else
				Text = ""
			End If
		End If

		Return Text
	End Function


	#End Region

	#Region " GetAllPossibleColumnNamesFromExpression(ExpressionText) "

	''' <summary>
	''' Blank or whitespace-only text gives an empty list. Each regex match is normalised by
	''' GetPotentialColumnName and blank results are dropped; duplicates are kept.
	''' </summary>
	Public Shared Function GetAllPossibleColumnNamesFromExpression(ByVal ExpressionText As String) As List(Of String)
		Dim ColumnList As New List(Of String)
		If Len(Trim(ExpressionText)) > 0 Then
			For Each Match As System.Text.RegularExpressions.Match In CCCSQLRegExLibrary.ColumnNamesFromExpressionRegEx.Matches(ExpressionText)
				Dim ColumName As String = FENSALIXFieldLibrary.GetPotentialColumnName(Match.Value)
				If Len(ColumName) > 0 Then
					ColumnList.Add(ColumName)
				End If
			Next
		End If

		Return ColumnList
	End Function


	''' <summary>
	''' A name without a dot is returned with its enclosing brackets or backticks removed. A dotted
	''' name keeps its "Link:" prefix and second part joined with a dot. A two-part name without the
	''' prefix keeps only its second part. A three-part name keeps only a "Link:" middle part plus
	''' the last part. Any other shape gives "".
	''' </summary>
	Public Shared Function GetPotentialColumnName(ByVal PotentialColumn As String) As String
		If Not PotentialColumn.Contains(".") Then
			PotentialColumn = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(PotentialColumn, "[", "]")
			PotentialColumn = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(PotentialColumn, "`", "`")
		Else
			Dim BracketedColumns As String() = PotentialColumn.Split("."c)

			If BracketedColumns.Count() = 2 Then
				BracketedColumns(0) = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(BracketedColumns(0), "[", "")
				BracketedColumns(0) = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(BracketedColumns(0), "", "]")
				BracketedColumns(0) = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(BracketedColumns(0), "`", "`")
				BracketedColumns(1) = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(BracketedColumns(1), "[", "")
				BracketedColumns(1) = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(BracketedColumns(1), "", "]")
				BracketedColumns(1) = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(BracketedColumns(1), "`", "`")

				' The prefix test runs after the brackets are removed, so "[Link:Customer].[Name]"
				' comes out as "Link:Customer.Name", while "[Orders].[Amount]" keeps only the
				' second part.
				If BracketedColumns(0).StartsWith("Link:", StringComparison.OrdinalIgnoreCase) Then
					PotentialColumn = BracketedColumns(0) & "." & BracketedColumns(1)
				Else
					PotentialColumn = BracketedColumns(1)
				End If

			ElseIf BracketedColumns.Count() = 3 Then
				' For three parts, only the opening bracket or backtick of the middle part and the
				' closing one of the last part are removed, because the split leaves the remaining
				' delimiters on the outer edges of those parts.
				Dim BracketedLinkTable As String = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(BracketedColumns(1), "[", "")
				Dim BracketedColumnName As String = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(BracketedColumns(2), "", "]")

				BracketedLinkTable = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(BracketedLinkTable, "`", "")
				BracketedColumnName = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(BracketedColumnName, "", "`")

				If BracketedLinkTable.StartsWith("Link:", StringComparison.OrdinalIgnoreCase) Then
					PotentialColumn = BracketedLinkTable & "." & BracketedColumnName
				Else
					PotentialColumn = ""

				End If
			Else
				PotentialColumn = ""

			End If
		End If

		Return PotentialColumn
	End Function


	#End Region
	#Region " GetDefiniteColumnNamesFromExpression(ExpressionText, AvailableColumns) "

	''' <summary>
	''' The MySQL-style regex is only tried when the standard column regex finds nothing, so the two
	''' syntaxes are never mixed in one result. Without AvailableColumns, every normalised match is
	''' returned, duplicates included.
	''' </summary>
	Public Shared Function GetDefiniteColumnNamesFromExpression(ByVal ExpressionText As String, 
	                                                            Optional AvailableColumns As ICCCAvailableColumnList = Nothing) As List(Of String)
		FensalixCheck.CheckNotNothing(ExpressionText, "ExpressionText")

		Dim ColumnList As New List(Of String)
		Dim MatchCollection As System.Text.RegularExpressions.MatchCollection = CCCSQLRegExLibrary.ColumnRegEx.Matches(ExpressionText)

		If MatchCollection.Count = 0 Then
			MatchCollection = CCCSQLRegExLibrary.ColumnMySQLRegEx.Matches(ExpressionText)
		End If

		Dim ColumnName As String
		For Each Match As System.Text.RegularExpressions.Match In MatchCollection
			ColumnName = FENSALIXFieldLibrary.GetPotentialColumnName(Match.Value)
			If FENSALIXBlankLibrary.IsNotBlank(ColumnName) Then
				ColumnList.Add(ColumnName)
			End If
		Next

		If AvailableColumns Is Nothing Then
			Return ColumnList
		End If

		Dim ValidColumnList As New List(Of String)

		' Keeps only names the list recognises. Linked data source names keep the text from the
		' expression; others take the canonical ColumnName from the list. Duplicates are removed
		' case-insensitively.
		For Each PotentialColumn In ColumnList.ToArray
			Dim ColumnInfo As ICCCAvailableColumn = AvailableColumns.FindByColumnName(PotentialColumn)
			If ColumnInfo IsNot Nothing Then
				Dim ActualColumnName As String = ""
				If CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(PotentialColumn) Then
					ActualColumnName = PotentialColumn
				Else
					ActualColumnName = ColumnInfo.ColumnName
				End If

				If ValidColumnList.Where(Function(value) String.Equals(value, ActualColumnName, StringComparison.OrdinalIgnoreCase)).Count() = 0 Then
					ValidColumnList.Add(ActualColumnName)
				End If
			End If
		Next

		Return ValidColumnList
	End Function


	#End Region


	#Region " FindAggregateFunctionFromBeforeColumn(ExpressionText, ColumnName) "

	''' <summary>
	''' Finds the aggregate wrapping the first occurrence of ColumnName. It takes the nearest "(" at
	''' or before the column, then walks left testing each run of letters just before a bracket or
	''' other non-letter as a function name. In "ROUND(SUM(x),2)" with column x, the walk stops at
	''' the "(" before SUM and tests "SUM".
	''' </summary>
	Public Shared Function FindAggregateFunctionFromBeforeColumn(ByVal ExpressionText As String, ByVal ColumnName As String) As AggregateFunction?
		FensalixCheck.CheckNotBlank(ColumnName, "ColumnName")

		Dim ColumnStartIndex As Integer = ExpressionText.IndexOf(ColumnName)

		If ColumnStartIndex = -1 Then
			Return Nothing
		End If

		Dim OpenBracketIndex As Integer = ExpressionText.LastIndexOf("(", ColumnStartIndex)

		If OpenBracketIndex = -1 Then
			Return Nothing
		End If

		Dim LastFunctionStartIndex As Integer = 0

		For i As Integer = OpenBracketIndex - 1 To 0 Step -1
			Dim c As Char = ExpressionText(i)

			If Char.IsLetter(c) = False Then
				LastFunctionStartIndex = i + 1

				Dim FunctionAgg As AggregateFunction? = FindAggregateFunctionFromString(ExpressionText, LastFunctionStartIndex, OpenBracketIndex - LastFunctionStartIndex)

				If FunctionAgg.HasValue Then
					Return FunctionAgg
				End If

				' When a run of letters is not an aggregate, the right edge moves to this
				' non-letter, so the next run of letters to its left is tried next.
				OpenBracketIndex = i
			End If
		Next

		' Tests the leading run from index 0 that the loop never reaches. In "SUM(Amount)" every
		' character before the bracket is a letter, so "SUM" is found only here.
		Dim FunctionAgg2 As AggregateFunction? = FindAggregateFunctionFromString(ExpressionText, 0, OpenBracketIndex)

		Return FunctionAgg2
	End Function


	#End Region
	#Region " FindAggregateFunctionFromString(ExpressionText, StartIndex, Length) "

	''' <summary>
	''' A recognised Count becomes CountDistinct when the text after its bracket, with a leading
	''' space removed, starts with DISTINCT. In "1 + COUNT(DISTINCT ID)" the tail read is "DISTINCT
	''' ID)", which gives CountDistinct.
	''' </summary>
	Public Shared Function FindAggregateFunctionFromString(ByVal ExpressionText As String, ByVal StartIndex As Integer, ByVal Length As Integer) As AggregateFunction?
		Dim FunctionAgg As AggregateFunction? = CCCSQLLanguageWriter.TryGetAggregateFunctionFromString(ExpressionText.Substring(StartIndex, Length))

		If FunctionAgg.HasValue Then
			If FunctionAgg.Value = AggregateFunction.Count Then
				Dim RemainingChars As String = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(ExpressionText.Substring(StartIndex + Length + 1), " ", "")
				If RemainingChars.StartsWith("DISTINCT", StringComparison.OrdinalIgnoreCase) Then
					FunctionAgg = AggregateFunction.CountDistinct
				End If
			End If
		End If

		Return FunctionAgg
	End Function


	#End Region
	#Region " GetColumnNamesFromExpression(ExpressionText, AvailableColumns) "

	''' <summary>
	''' Uses the same recognised-column filter as GetDefiniteColumnNamesFromExpression, but starts
	''' from the broader match list of GetAllPossibleColumnNamesFromExpression.
	''' </summary>
	Public Shared Function GetColumnNamesFromExpression(ByVal ExpressionText As String,
	                                                    Optional AvailableColumns As ICCCAvailableColumnList = Nothing) As List(Of String)
		Dim ColumnList As List(Of String) = GetAllPossibleColumnNamesFromExpression(ExpressionText)

		If AvailableColumns Is Nothing Then
			Return ColumnList
		End If

		Dim ValidColumnList As New List(Of String)

		For Each PotentialColumn In ColumnList.ToArray
			Dim ColumnInfo As ICCCAvailableColumn = AvailableColumns.FindByColumnName(PotentialColumn)
			If ColumnInfo IsNot Nothing Then
				Dim ActualColumnName As String = ""
				If CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(PotentialColumn) Then
					ActualColumnName = PotentialColumn
				Else
					ActualColumnName = ColumnInfo.ColumnName
				End If

				If ValidColumnList.Where(Function(value) String.Equals(value, ActualColumnName, StringComparison.OrdinalIgnoreCase)).Count() = 0 Then
					ValidColumnList.Add(ActualColumnName)
				End If
			End If
		Next

		Return ValidColumnList
	End Function


	#End Region
	#Region " IsAggregateFunctionValidForDataType(ColumnAggregationTypeID, CodeDataType) "

	''' <summary>
	''' Type names are compared lower-cased with "system." removed, so "System.Int32" and "int32"
	''' match alike. Standard deviation needs a numeric type, Sum and Average also allow boolean,
	''' Minimum and Maximum refuse only guid, and every other function is valid for any type.
	''' </summary>
	Public Shared Function IsAggregateFunctionValidForDataType(ByVal ColumnAggregationTypeID As AggregateFunction, ByVal CodeDataType As String) As Boolean
		Dim IsValid As Boolean = True

		Select Case ColumnAggregationTypeID
			Case AggregateFunction.StdDeviation
				Select Case CodeDataType.ToLower.Replace("system.", "")
					Case "byte", "int16", "int32", "int64", "decimal", "double", "single"
					
					Case Else
						IsValid = False
				End Select

			Case AggregateFunction.Sum, AggregateFunction.Average
				Select Case CodeDataType.ToLower.Replace("system.", "")
					Case "byte", "int16", "int32", "int64", "decimal", "double", "single"
					
					Case "boolean"
					
					Case Else
						IsValid = False
				End Select

			Case AggregateFunction.Minimum, AggregateFunction.Maximum
				Select Case CodeDataType.ToLower.Replace("system.", "")
					Case "guid"
						IsValid = False
				End Select

		End Select

		Return IsValid
	End Function


	#End Region
	#Region " GuessDefaultAggregateFunction(CodeDataType) "

	''' <summary>
	''' The "ID" suffix test is case-sensitive and runs first, so "OrderID" gets Count even when it
	''' is numeric. A code type containing "date", such as System.DateTime, gets Maximum. Numeric or
	''' boolean types get Sum. Everything else, such as a string "Name", gets Count.
	''' </summary>
	Public Shared Function GuessDefaultAggregateFunction(ByVal CodeDataType As String, ByVal ColumnName As String) As AggregateFunction
		If ColumnName.EndsWith("ID") Then
			Return AggregateFunction.Count

		ElseIf CodeDataType.ToLower.Contains("date") AndAlso
		       IsAggregateFunctionValidForDataType(AggregateFunction.Maximum, CodeDataType) Then
			Return AggregateFunction.Maximum

		ElseIf IsAggregateFunctionValidForDataType(AggregateFunction.Sum, CodeDataType) Then
			Return AggregateFunction.Sum

		Else
			Return AggregateFunction.Count
		End If
	End Function


	#End Region

	#Region " GetDataTypeForAggregateFunction(ColumnAggregationTypeID, col) "

	Public Shared Function GetDataTypeForAggregateFunction(ByVal ColumnAggregationTypeID As Byte, ByVal col As ICCCAvailableColumn) As String
		Return GetDataTypeForAggregateFunction(ColumnAggregationTypeID, col.CodeDataType, col.MaxTextLength)
	End Function


	''' <summary>
	''' Every path ends in CodeDataType except one: Count or CountDistinct on a string column with
	''' no MaxTextLength gives "System.Int32". A guid under Minimum or Maximum, and boolean under
	''' Sum or Average, fall through to the final return.
	''' </summary>
	Public Shared Function GetDataTypeForAggregateFunction(ByVal ColumnAggregationTypeID As Byte, ByVal CodeDataType As String, ByVal MaxTextLength As Nullable(Of Int16)) As String
		FensalixCheck.CheckNotNothing(ColumnAggregationTypeID, "ColumnAggregationTypeID")
		FensalixCheck.CheckNotBlank(CodeDataType, "CodeDataType")

		Select Case ColumnAggregationTypeID
			Case ColumnAggregationType.ColumnName, AggregateFunction.Minimum, AggregateFunction.Maximum
				Dim DataType As String = CodeDataType.ToLower.Replace("system.", "")
				If DataType <> "guid" Then
					Return CodeDataType
				End If

			Case AggregateFunction.StdDeviation
				Select Case CodeDataType.ToLower.Replace("system.", "")
					Case "byte", "int16", "int32", "int64", "decimal", "double", "single"
						Return CodeDataType
				End Select

			Case AggregateFunction.Sum, AggregateFunction.Average
				Select Case CodeDataType.ToLower.Replace("system.", "")
					Case "byte", "int16", "int32", "int64", "decimal", "double", "single"
						Return CodeDataType
					Case "boolean"

				End Select

			Case AggregateFunction.Count, AggregateFunction.CountDistinct            ' Count data type argument does not respect data type of original column
				If CodeDataType.ToLower.Replace("system.", "") = "string" AndAlso 
				   MaxTextLength Is Nothing Then
					Return "System.Int32"
				End If
				
			Case Else
				Return CodeDataType
		End Select

		Return CodeDataType
	End Function


	#End Region

	#Region " GetValueCaseForDataColumn(column, value) "

	''' <summary>
	''' Changes the letter case only for a non-empty value in a String column whose data source info
	''' sets a TextCaseID; in every other case the value comes back unchanged.
	''' </summary>
	Public Shared Function GetValueCaseForDataColumn(ByVal column As FENSALIXDataColumn, ByVal value As String) As String
		Dim newValue As String = value

		If value IsNot Nothing AndAlso
		   Len(value) > 0 AndAlso
		   column IsNot Nothing AndAlso
		   column.DataSourceColumnInfo IsNot Nothing AndAlso
		   column.DataType Is GetType(String) Then

			Dim ColumnInfo As ICCCAvailableColumn = column.DataSourceColumnInfo
			If ColumnInfo.TextCaseID.HasValue Then
				newValue = FENSALIXStringLibrary.ChangeValueCase(ColumnInfo.TextCaseID.Value, value.ToString())
			End If
		End If

		Return newValue
	End Function


	#End Region


	#Region " Deprecated "

	#Region " GetControlType(ColumnInfo) - Deprecated July 2020 "

	''' <summary>
	''' Forwards to the ICCCAvailableColumn overload through the interface the row implements.
	''' </summary>
	Public Shared Function GetControlType(ByVal ColumnInfo As FENSALIX_DataSource_ColumnRow) As FENSALIXFieldType
		Return GetControlType(DirectCast(ColumnInfo, ICCCAvailableColumn))
	End Function


	#End Region
	#Region " GetControlType(dsCol, ColumnInfo) - Deprecated July 2020 "

	''' <summary>
	''' Unlike the newer overload, DBColumn and expression kinds give NotSpecified here. With
	''' UseNewLookupSearchByDefault left True, a lookup column maps to LookupSearch rather than
	''' Lookup, so the in-list test picks LookupMultiSelect only when that property is False.
	''' </summary>
	Public Shared Function GetControlType(ByVal dsCol As FENSALIX_DataSource_ColumnRow, ByVal op As FilterOperator, ByVal typ As ColumnType) As FENSALIXFieldType
		Select Case typ
			Case ColumnType.HardCodedValue
				Select Case op
					Case FilterOperator.OperatorIsBlank,
					     FilterOperator.OperatorNotIsBlank
						Return FENSALIXFieldType.NotSpecified

					Case FilterOperator.OperatorLike,
					     FilterOperator.OperatorNotLike
						Return FENSALIXFieldType.Text

					Case FilterOperator.OperatorInList,
					     FilterOperator.OperatorNotInList
						If GetControlType(dsCol) = FENSALIXFieldType.Lookup Then
							Return FENSALIXFieldType.LookupMultiSelect
						Else
							Return FENSALIXFieldType.Text
						End If

					Case Else
						Return FENSALIXFieldLibrary.GetControlType(dsCol)
				End Select

			Case ColumnType.DBColumn
				Return FENSALIXFieldType.NotSpecified

			Case ColumnType.ExpressionColumn
				Return FENSALIXFieldType.NotSpecified

			Case Else
				Return FENSALIXFieldType.NotSpecified
		End Select

	End Function


	#End Region
	#Region " GuessColumnWidthForText(ColumnInfo, MakeFieldWider) - Deprecated July 2020 "

	''' <summary>
	''' Same steps as the ICCCAvailableColumn overload, without its empty-type check; an empty
	''' CodeDataType still resolves to Nothing and gives 50.
	''' </summary>
	Public Shared Function GuessColumnWidthForText(ByVal dsc As FENSALIX_DataSource_ColumnRow, ByVal MakeFieldWider As Boolean) As Integer
		Dim DataType As System.Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(dsc.CodeDataType)

		If DataType IsNot Nothing Then
			Dim DateTimeOptions As DateTimeOptions = DateTimeOptions.Unspecified

			If DataType Is GetType(DateTime) Then
				If dsc.DateTimeOptions.HasValue Then
					DateTimeOptions = dsc.DateTimeOptions.Value
				End If
			End If

			Dim MaxTextLength As Integer = 0
			If dsc.MaxTextLength.HasValue Then
				MaxTextLength = dsc.MaxTextLength
			End If

			Return GuessColumnWidthForText(DataType, MaxTextLength, DateTimeOptions, MakeFieldWider)
		Else
			Return 50
		End If
	End Function


	#End Region

	#End Region


End Class


#End Region
