' Converts values between runtime types: strings to numbers, booleans, dates, times, GUIDs, enums,
' byte arrays and collections, along with a few fixed pairs such as Integer and Color. Each public
' shared entry point gets an instance through GetInstance and hands off to an overridable Core
' method, so an instance of a derived class can change a single conversion rule. Convert throws on
' input it cannot parse. TryConvert checks string input first and returns Nothing on any failure.
' Collection conversion calls back into TryConvert for each element, and ConvertCore calls itself
' again for Nullable destinations.
Imports System.Drawing

Public Class FENSALIXDataTypeConverter
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXDataTypeConverter)

    ''' <summary>
    ''' Cached Nullable type objects let GetNullableUnderlyingType test the common cases by
    ''' reference before it falls back to Nullable.GetUnderlyingType.
    ''' </summary>
    Private Shared typNullableInteger As Type = GetType(Integer?)
    Private Shared typNullableBoolean As Type = GetType(Boolean?)
    Private Shared typNullableDateTime As Type = GetType(Date?)
    Private Shared typNullableByte As Type = GetType(Byte?)
    Private Shared typNullableGuid As Type = GetType(Guid?)
    Private Shared typNullableDouble As Type = GetType(Double?)
    Private Shared typNullableSingle As Type = GetType(Single?)
    Private Shared typNullableDecimal As Type = GetType(Decimal?)
    Private Shared typNullableInt16 As Type = GetType(Int16?)
    Private Shared typNullableInt32 As Type = GetType(Int32?)
    Private Shared typNullableInt64 As Type = GetType(Int64?)
    Private Shared typNullableChar As Type = GetType(Char?)
    Private Shared typNullableTimespan As Type = GetType(TimeSpan?)
    Private Shared typNullableColumnType As Type = GetType(ColumnType?)
    Private Shared typColumnType As Type = GetType(ColumnType)

    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    ''' <summary>
    ''' ConvertCore chooses its branch from the SourceType given here, not from the value's runtime
    ''' type, so the caller must pass a type that matches the value.
    ''' </summary>
    Public Shared Function Convert(SourceValue As Object, SourceType As Type, DestinationType As Type) As Object
        Dim objConverter As FENSALIXDataTypeConverter = FENSALIXDataTypeConverter.GetInstance
        Return objConverter.ConvertCore(SourceValue, SourceType, DestinationType)
    End Function

    ''' <summary>
    ''' A Nothing value leaves SourceType as Nothing. That is harmless, because ConvertCore returns
    ''' Nothing at its first check, before it reads SourceType.
    ''' </summary>
    Public Shared Function Convert(SourceValue As Object, DestinationType As Type) As Object
        Dim objConverter As FENSALIXDataTypeConverter = FENSALIXDataTypeConverter.GetInstance
        Dim SourceType As Type = Nothing
        If SourceValue IsNot Nothing Then SourceType = SourceValue.GetType
        Return objConverter.ConvertCore(SourceValue, SourceType, DestinationType)
    End Function

    ''' <summary>
    ''' The Object result is converted to T on return, so for a value type a failed conversion gives
    ''' the default value. For example, TryConvert(Of Integer)("abc") returns 0.
    ''' </summary>
    Public Shared Function TryConvert(Of T)(SourceValue As Object) As T
        Dim DestinationType As Type = GetType(T)
        Return FENSALIXDataTypeConverter.TryConvert(SourceValue, DestinationType)
    End Function

    ''' <summary>
    ''' Every exception raised while converting is caught and turned into Nothing, so callers get
    ''' Nothing for both null input and unparsable input.
    ''' </summary>
    Public Shared Function TryConvert(SourceValue As Object, DestinationType As Type) As Object
        Try
            Dim objNewValue As Object
            Dim SourceType As Type = Nothing
            If SourceValue IsNot Nothing Then SourceType = SourceValue.GetType
            ' A Nullable(Of X) destination is reduced to X so that the type comparisons below
            ' match plain types. Generic collection types implement IEnumerable and are left
            ' unchanged.
            If DestinationType.IsGenericType AndAlso DestinationType.GetInterface(GetType(IEnumerable).FullName) Is Nothing Then
                DestinationType = FENSALIXDataTypeConverter.GetNullableUnderlyingType(DestinationType)
            End If

            ' Only string sources are pre-validated. Any other source goes straight to Convert and
            ' relies on the Catch below.
            If SourceType Is FENSALIXTypeLibrary.StringType Then
                Dim strValue As String = CType(SourceValue, String)
                If DestinationType Is FENSALIXTypeLibrary.DateType Then
                    ' Text with no '/', '-' or ':' separator is rejected rather than parsed, so
                    ' "12345" gives Nothing. A parsed date is also discarded when
                    ' ValidateDateWithinRange reports a broken rule.
                    If strValue.Contains("/") OrElse strValue.Contains("-") OrElse strValue.Contains(":") Then
                        objNewValue = FENSALIXDataTypeConverter.Convert(SourceValue, DestinationType)
                        Dim strError As FENSALIXBrokenRule = FENSALIXDataTableValidation.ValidateDateWithinRange(objNewValue, "Date")
                        If strError IsNot Nothing Then
                            objNewValue = Nothing
                        End If
                    Else
                        objNewValue = Nothing
                    End If
                ElseIf DestinationType Is FENSALIXTypeLibrary.IntegerType OrElse DestinationType Is FENSALIXTypeLibrary.DoubleType OrElse DestinationType Is FENSALIXTypeLibrary.SingleType OrElse DestinationType Is FENSALIXTypeLibrary.DecimalType Then
                    ' A leading currency sign is removed before the regex test, so "$12.50"
                    ' becomes "12.50" and is converted. Text the regex rejects gives Nothing
                    ' instead of an exception.
                    strValue = FENSALIXDataTypeConverter.CleanTextForNumericValue(strValue)
                    If FENSALIXGeneralRegExLibrary.IsNumberOrDecimalRegEx.IsMatch(strValue) Then
                        objNewValue = FENSALIXDataTypeConverter.Convert(strValue, DestinationType)
                    Else
                        objNewValue = Nothing
                    End If

                ElseIf DestinationType Is FENSALIXTypeLibrary.GuidType Then
                    Dim guidValue As System.Guid
                    ' Guid.TryParse gives Nothing for a malformed GUID without raising an
                    ' exception.
                    If System.Guid.TryParse(strValue, guidValue) Then
                        objNewValue = guidValue
                    Else
                        objNewValue = Nothing
                    End If
                ElseIf DestinationType Is FENSALIXTypeLibrary.BooleanType Then
                    ' Unrecognised text such as "maybe" gives Nothing here, whereas ConvertCore
                    ' throws for the same input.
                    objNewValue = FENSALIXDataTypeConverter.ConvertStringToBoolean(strValue)
                ElseIf DestinationType.IsEnum AndAlso strValue = "" Then
                    objNewValue = Nothing
                Else
                    objNewValue = FENSALIXDataTypeConverter.Convert(SourceValue, DestinationType)
                End If
            Else
                objNewValue = FENSALIXDataTypeConverter.Convert(SourceValue, DestinationType)
            End If

            Return objNewValue
        Catch Ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The source type comes from T1 rather than from the value, so the branch in ConvertCore
    ''' follows the declared type.
    ''' </summary>
    Public Shared Function Convert(Of T1, T2)(SourceValue As T1) As T2
        Dim SourceType As Type = GetType(T1)
        Dim DestinationType As Type = GetType(T2)
        Return FENSALIXDataTypeConverter.Convert(SourceValue, SourceType, DestinationType)
    End Function

    ''' <summary>
    ''' As with TryConvert(Of T), a Nothing result becomes T's default value when T is a value type.
    ''' </summary>
    Public Shared Function Convert(Of T)(SourceValue As Object) As T
        Dim DestinationType As Type = GetType(T)
        Return FENSALIXDataTypeConverter.Convert(SourceValue, DestinationType)
    End Function

    ''' <summary>
    ''' Null-like values are normalised to Nothing first, so two null-like values compare equal.
    ''' When the types differ, one side is converted to the other side's type before Object.Equals
    ''' is applied.
    ''' </summary>
    Public Shared Function IsEqual(Value1 As Object, Value2 As Object) As Boolean
        If FENSALIXBlankLibrary.IsNull(Value1) Then Value1 = Nothing
        If FENSALIXBlankLibrary.IsNull(Value2) Then Value2 = Nothing
        ' A string side is converted to the other value's type. Otherwise Value2 takes Value1's
        ' type. IsEqual("5", 5) and IsEqual(5, "5") are both True. IsEqual(5, 5.4) is also True,
        ' because ChangeType rounds 5.4 to the Integer 5. A failed conversion gives Nothing, which
        ' is never equal to a non-null value.
        If Value1 IsNot Nothing AndAlso Value2 IsNot Nothing AndAlso Value1.GetType IsNot Value2.GetType Then
            If Value1.GetType Is FENSALIXTypeLibrary.StringType Then
                Value1 = FENSALIXDataTypeConverter.TryConvert(Value1, Value2.GetType)
            Else
                Value2 = FENSALIXDataTypeConverter.TryConvert(Value2, Value1.GetType)
            End If
            Return Object.Equals(Value1, Value2)
        Else
            Return Object.Equals(Value1, Value2)
        End If
    End Function

    ''' <summary>
    ''' The format is matched by prefix, longest first, because "HH:mm:ss.fff" also starts with
    ''' "HH:mm:ss" and "HH:mm". Any other format falls back to hours, minutes and seconds.
    ''' </summary>
    Public Shared Function ConvertTimeToString(Value As TimeSpan, Format As String) As String
        If Format.StartsWith("HH:mm:ss.fff") Then
            Return FENSALIXDataTypeConverter.ConvertTimeToString(Value, DateTimeOptions.TimeOnlyWithMilliseconds)
        ElseIf Format.StartsWith("HH:mm:ss") Then
            Return FENSALIXDataTypeConverter.ConvertTimeToString(Value, DateTimeOptions.TimeOnlyWithSeconds)
        ElseIf Format.StartsWith("HH:mm") Then
            Return FENSALIXDataTypeConverter.ConvertTimeToString(Value, DateTimeOptions.TimeOnly)
        Else
            Return FENSALIXDataTypeConverter.ConvertTimeToString(Value, DateTimeOptions.TimeOnlyWithSeconds)
        End If

    End Function

    ''' <summary>
    ''' Only the Hours, Minutes, Seconds and Milliseconds components are used, so whole days are
    ''' dropped. A span of 26 hours 30 minutes gives "02:30" for TimeOnly.
    ''' </summary>
    Public Shared Function ConvertTimeToString(Value As TimeSpan, Format As DateTimeOptions) As String
        Select Case Format
            Case DateTimeOptions.TimeOnly
                Return Value.Hours.ToString.PadLeft(2, "0"c) & ":" & Value.Minutes.ToString.PadLeft(2, "0"c)
            Case DateTimeOptions.TimeOnlyWithSeconds
                Return Value.Hours.ToString.PadLeft(2, "0"c) & ":" & Value.Minutes.ToString.PadLeft(2, "0"c) & ":" & Value.Seconds.ToString.PadLeft(2, "0"c)
            Case DateTimeOptions.TimeOnlyWithMilliseconds
                Return Value.Hours.ToString.PadLeft(2, "0"c) & ":" & Value.Minutes.ToString.PadLeft(2, "0"c) & ":" & Value.Seconds.ToString.PadLeft(2, "0"c) & "." & Value.Milliseconds.ToString.PadLeft(3, "0"c)
            Case Else
                Return Value.Hours.ToString.PadLeft(2, "0"c) & ":" & Value.Minutes.ToString.PadLeft(2, "0"c)
        End Select
    End Function

    ''' <summary>
    ''' The public wrapper lets a replacement instance supply its own cleaning rule through
    ''' CleanTextForNumericValueCore.
    ''' </summary>
    Public Shared Function CleanTextForNumericValue(Value As String) As String
        Dim objConverter As FENSALIXDataTypeConverter = FENSALIXDataTypeConverter.GetInstance
        Return objConverter.CleanTextForNumericValueCore(Value)
    End Function

    ''' <summary>
    ''' An empty format gives the plain string conversion, and a blank value gives "". TimeSpan
    ''' values go through ConvertTimeToString because TimeSpan's own format strings do not accept
    ''' date-style patterns such as "HH:mm". For other values the format becomes a composite item,
    ''' so "N2" and 3.14159 give "{0:N2}", which is "3.14" in cultures that use a point.
    ''' </summary>
    <FENSALIXSpellCheckerIgnore(True)>
    Public Shared Function StringFormat(Format As String, Value As Object) As String
        If Len(Format) > 0 Then
            If FENSALIXBlankLibrary.IsBlank(Value) Then
                Return ""
            ElseIf Value.GetType Is GetType(TimeSpan) Then
                Return FENSALIXDataTypeConverter.ConvertTimeToString(FENSALIXDataTypeConverter.Convert(Of TimeSpan)(Value), Format)
            Else
                Return String.Format("{0:" & Format & "}", Value)
            End If
        Else
            Return FENSALIXDataTypeConverter.Convert(Of String)(Value)
        End If
    End Function

    ''' <summary>
    ''' A date without a value gives an empty string. Otherwise the overridable core chooses the
    ''' pattern.
    ''' </summary>
    Public Shared Function ConvertDateToString(Value As Date?, Format As DateTimeOptions) As String
        If Value.HasValue Then
            Return FENSALIXDataTypeConverter.GetInstance.ConvertDateToStringCore(Value.Value, Format)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' A non-string enumerable source is copied into an object array. Any other source is turned
    ''' into text and split at commas. The destination's type name then chooses the result shape:
    ''' List`1 builds a list, another generic `1 type builds an array of its type argument, a name
    ''' ending in [] builds an array of its element type, and anything else builds a list. For
    ''' example, "1,2,3" to Integer() gives three strings, each passed through TryConvert, producing
    ''' {1,2,3}.
    ''' </summary>
    Public Shared Function ConvertToIEnumerable(SourceValue As Object, DestinationType As Type) As Object
        Dim Values() As Object = Nothing
        ' Strings implement IEnumerable, so they are excluded here. Otherwise they would be split
        ' into characters instead of at commas.
        If SourceValue.GetType IsNot GetType(String) AndAlso SourceValue.GetType.GetInterface(GetType(IEnumerable).FullName) IsNot Nothing Then
            Values = CType(SourceValue, IEnumerable).Cast(Of Object)().ToArray()
        Else
            Dim strValue As String = SourceValue.ToString
            DestinationType.GetInterface(GetType(IEnumerable).FullName)
            Values = FENSALIXStringLibrary.SplitDelimitedText(strValue, ",", "", False)
        End If
        ' List(Of T) reports its Name as "List`1", which is why both ends of the name are tested.
        If DestinationType.Name.StartsWith("List") AndAlso DestinationType.Name.EndsWith("`1") Then
            Return FENSALIXDataTypeConverter.ConvertToIEnumerable_List(Values, DestinationType)
        ElseIf DestinationType.Name.EndsWith("`1") Then
            ' Other single-argument generic destinations, such as IEnumerable(Of Integer), get a
            ' plain array of the type argument, which can be assigned to that interface.
            Dim GenericType As Type = DestinationType.GetGenericArguments.FirstOrDefault
            Dim arrResult As Array = Array.CreateInstance(GenericType, Values.Count)
            For i As Integer = 0 To Values.Count - 1
                Dim objValue As Object = FENSALIXDataTypeConverter.TryConvert(Values(i), GenericType)
                arrResult.SetValue(objValue, i)
            Next
            Return arrResult
        ElseIf DestinationType.Name.EndsWith("[]") Then
            ' The element type is first resolved from the full name without "[]". GetElementType
            ' covers types that Type.GetType cannot find by name.
            Dim GenericType As Type = Type.GetType(DestinationType.FullName.Replace("[]", ""), False)
            If GenericType Is Nothing Then GenericType = DestinationType.GetElementType
            Dim arrResult As Array = Array.CreateInstance(GenericType, Values.Count)
            For i As Integer = 0 To Values.Count - 1
                Dim objValue As Object = FENSALIXDataTypeConverter.TryConvert(Values(i), GenericType)
                arrResult.SetValue(objValue, i)
            Next
            Return arrResult
        Else
            Return FENSALIXDataTypeConverter.ConvertToIEnumerable_List(Values, DestinationType)
        End If
    End Function

    ''' <summary>
    ''' The element type comes from the destination's own generic argument or, for a non-generic
    ''' class derived from a generic list, from its base type. The instance is created by
    ''' FENSALIXObjectFactory and used through IList. Each element goes through TryConvert, so an
    ''' element that cannot be converted is added as Nothing rather than stopping the whole
    ''' conversion.
    ''' </summary>
    Public Shared Function ConvertToIEnumerable_List(Values() As Object, DestinationType As Type) As Object
        Dim GenericType As Type = DestinationType.GetGenericArguments.FirstOrDefault
        If GenericType Is Nothing Then GenericType = DestinationType.BaseType.GetGenericArguments.FirstOrDefault
        Dim objFactory As FENSALIXObjectFactory = FENSALIXObjectFactory.GetInstance
        objFactory.GetTypeToCreate(DestinationType, Nothing)
        Dim objResult As IList = TryCast(FENSALIXObjectFactory.CreateObject(DestinationType, Nothing), IList)


        For i As Integer = 0 To Values.Count - 1
            Dim objValue As Object = FENSALIXDataTypeConverter.TryConvert(Values(i), GenericType)
            objResult.Add(objValue)
        Next
        Return objResult
    End Function

    ''' <summary>
    ''' Optimistic is passed through unchanged. It decides whether any type may go to or from
    ''' String.
    ''' </summary>
    Public Shared Function AllowImplicitConvert(FromDataType As Type, ToDataType As Type, Optimistic As Boolean) As Boolean
        Dim objConverter As FENSALIXDataTypeConverter = FENSALIXDataTypeConverter.GetInstance
        Return objConverter.AllowImplicitConvertCore(FromDataType, ToDataType, Optimistic)
    End Function

    Public Shared Function AllowImplicitConvertValue(Value As Object, ToDataType As Type) As Boolean
        Dim objConverter As FENSALIXDataTypeConverter = FENSALIXDataTypeConverter.GetInstance
        Return objConverter.AllowImplicitConvertValueCore(Value, ToDataType)
    End Function

    Public Shared Function GetEnumFromValue(EnumType As Type, Value As Object) As Object
        Dim objConverter As FENSALIXDataTypeConverter = FENSALIXDataTypeConverter.GetInstance
        Return objConverter.GetEnumFromValueCore(EnumType, Value)

    End Function

    Public Shared Function GetTypeDescription(typ As Type, VerboseDescription As Boolean) As String
        Dim objConverter As FENSALIXDataTypeConverter = FENSALIXDataTypeConverter.GetInstance
        Return objConverter.GetTypeDescriptionCore(typ, VerboseDescription)
    End Function

    ''' <summary>
    ''' The checks run in order: null, same or inherited type, generic destination, enum, string
    ''' source, fixed type pairs, enumerable source, non-IConvertible source, and finally
    ''' ChangeType. The first match wins, so moving a branch changes which rule applies. ChangeType
    ''' calls use the current culture.
    ''' </summary>
    Protected Overridable Function ConvertCore(SourceValue As Object, SourceType As Type, DestinationType As Type) As Object
        Dim objNewValue As Object

        ' Null-like input gives Nothing for every destination. The generic wrappers then turn that
        ' into the default for value types.
        If SourceValue Is Nothing OrElse FENSALIXBlankLibrary.IsNull(SourceValue) Then
            objNewValue = Nothing
        ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceType, DestinationType) Then
            objNewValue = SourceValue
        ElseIf DestinationType.IsGenericType Then
            ' A Nullable destination is converted as its underlying type, so "42" to Integer? runs
            ' the numeric string path and gives 42.
            Dim UnderlyingType As Type = FENSALIXDataTypeConverter.GetNullableUnderlyingType(DestinationType)
            If UnderlyingType IsNot Nothing Then
                objNewValue = ConvertCore(SourceValue, SourceType, UnderlyingType)
            Else
                ' Generic collections are built element by element. Any other generic type is
                ' passed to ChangeType.
                If DestinationType.GetInterface(GetType(IEnumerable).FullName) IsNot Nothing Then
                    objNewValue = FENSALIXDataTypeConverter.ConvertToIEnumerable(SourceValue, DestinationType)
                Else
                    objNewValue = System.Convert.ChangeType(SourceValue, DestinationType, Globalization.CultureInfo.CurrentCulture)
                End If
            End If
        ElseIf DestinationType.IsEnum Then
            objNewValue = FENSALIXDataTypeConverter.GetEnumFromValue(DestinationType, SourceValue)
        Else
            If SourceType Is FENSALIXTypeLibrary.StringType Then
                Dim strValue As String = SourceValue.ToString
                ' An empty string stays "" only when the destination is String. For every other
                ' destination it becomes Nothing.
                If strValue = "" AndAlso DestinationType Is FENSALIXTypeLibrary.StringType Then
                    objNewValue = ""
                ElseIf Len(SourceValue) = 0 Then
                    objNewValue = Nothing
                ElseIf DestinationType Is FENSALIXTypeLibrary.BooleanType Then
                    Dim ValueAsBoolean As Boolean? = FENSALIXDataTypeConverter.ConvertStringToBoolean(strValue)
                    If ValueAsBoolean.HasValue Then
                        objNewValue = ValueAsBoolean.Value
                    Else
                        ' Unlike TryConvert, unrecognised boolean text raises an exception here.
                        Throw New FENSALIXTechnicalException("Can't convert string """ & strValue & """ to Boolean")
                    End If
                ElseIf DestinationType Is FENSALIXTypeLibrary.GuidType Then
                    ' Surrounding single quotes are removed before parsing, and New Guid throws on
                    ' a malformed value.
                    strValue = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strValue, "'")
                    objNewValue = New Guid(strValue)
                ElseIf DestinationType Is FENSALIXTypeLibrary.DateType Then
                    ' The result is Nothing or a boxed Date. ConvertStringToDate throws for text
                    ' it cannot parse.
                    objNewValue = ConvertStringToDate(strValue)

                ElseIf DestinationType Is FENSALIXTypeLibrary.TimespanType Then
                    Dim ts As TimeSpan
                    ' TimeSpan.TryParse handles text like "01:30". Other text is parsed as a date
                    ' and only its time of day is kept.
                    If TimeSpan.TryParse(strValue, ts) Then
                        objNewValue = ts
                    Else
                        Dim tsAsDate As Date? = ConvertStringToDate(strValue)
                        If tsAsDate.HasValue Then
                            objNewValue = tsAsDate.Value.TimeOfDay
                        Else
                            objNewValue = Nothing
                        End If
                    End If

                ElseIf DestinationType Is FENSALIXTypeLibrary.ByteArrayType Then
                    ' The string is treated as Base64, matching ConvertByteArrayToString in the
                    ' opposite direction.
                    objNewValue = ConvertStringToByteArray(strValue)
                ElseIf DestinationType.GetInterface(GetType(IEnumerable).FullName) IsNot Nothing Then
                    objNewValue = FENSALIXDataTypeConverter.ConvertToIEnumerable(SourceValue, DestinationType)
                ElseIf DestinationType Is FENSALIXTypeLibrary.IntegerType OrElse DestinationType Is FENSALIXTypeLibrary.DoubleType OrElse DestinationType Is FENSALIXTypeLibrary.SingleType OrElse DestinationType Is FENSALIXTypeLibrary.DecimalType Then
                    ' After the currency sign is removed, a parse failure is re-thrown with a
                    ' readable type name. For example, "abc" to Double gives "Error converting
                    ' string 'abc' into the type Number: ..." along with the framework message.
                    strValue = FENSALIXDataTypeConverter.CleanTextForNumericValue(strValue)
                    Dim objValue As Object = Nothing
                    Try
                        objValue = System.Convert.ChangeType(strValue, DestinationType, Globalization.CultureInfo.CurrentCulture)
                    Catch ex As Exception
                        Dim strType As String = GetTypeDescriptionCore(DestinationType, False)
                        Throw New FENSALIXTechnicalException("Error converting string '" & strValue & "' into the type " & strType & ": " & ex.Message)
                    End Try
                    Return objValue
                Else
                    ' Remaining destinations, such as Int64 or Char, use ChangeType with the
                    ' current culture.
                    objNewValue = System.Convert.ChangeType(strValue, DestinationType, Globalization.CultureInfo.CurrentCulture)
                End If

            ElseIf SourceType Is FENSALIXTypeLibrary.DateType AndAlso DestinationType Is FENSALIXTypeLibrary.StringType Then
                Dim dtValue As Date = CDate(SourceValue)
                ' Seven fractional digits give a 27-character text with "T" at index 10. That is
                ' exactly the fast path ConvertStringToDate tests for, so a Date written here
                ' reads back unchanged.
                objNewValue = dtValue.ToString("yyyy-MM-ddTHH:mm:ss.fffffff")

            ElseIf SourceType Is FENSALIXTypeLibrary.DateType AndAlso DestinationType Is FENSALIXTypeLibrary.TimespanType Then
                Dim dtValue As Date = CDate(SourceValue)
                objNewValue = dtValue.TimeOfDay

            ElseIf SourceType Is FENSALIXTypeLibrary.DoubleType AndAlso DestinationType Is FENSALIXTypeLibrary.StringType Then
                ' The "r" round-trip format writes enough digits for the string to parse back to
                ' the same Double. The Single branch below does the same.
                objNewValue = CDbl(SourceValue).ToString("r")

            ElseIf SourceType Is FENSALIXTypeLibrary.SingleType AndAlso DestinationType Is FENSALIXTypeLibrary.StringType Then
                objNewValue = CSng(SourceValue).ToString("r")

            ElseIf (SourceType Is FENSALIXTypeLibrary.ByteArrayType AndAlso DestinationType Is FENSALIXTypeLibrary.StringType) Then
                objNewValue = ConvertByteArrayToString(CType(SourceValue, Byte()))

            ElseIf (SourceType Is FENSALIXTypeLibrary.IntegerType AndAlso DestinationType Is GetType(Color)) Then
                ' Integer and Color convert through their packed ARGB value in both directions.
                objNewValue = Color.FromArgb(CType(SourceValue, Integer))

            ElseIf (SourceType Is GetType(Color) AndAlso DestinationType Is FENSALIXTypeLibrary.IntegerType) Then
                objNewValue = CType(SourceValue, Color).ToArgb

            ElseIf FENSALIXDataTypeConverter.IsIEnumerable(SourceValue) Then
                If DestinationType IsNot GetType(String) AndAlso DestinationType.GetInterface(GetType(IEnumerable).FullName) IsNot Nothing Then
                    objNewValue = FENSALIXDataTypeConverter.ConvertToIEnumerable(SourceValue, DestinationType)
                Else
                    objNewValue = ConvertFromIEnumerableToString(CType(SourceValue, IEnumerable))
                End If

            ElseIf Not FENSALIXDataTypeConverter.IsIConvertible(SourceValue) Then
                If DestinationType Is GetType(Object) Then
                    objNewValue = SourceValue

                ElseIf DestinationType Is FENSALIXTypeLibrary.StringType Then
                    objNewValue = SourceValue.ToString

                ElseIf (DestinationType Is FENSALIXTypeLibrary.DateType AndAlso SourceType Is FENSALIXTypeLibrary.TimespanType) Then
                    ' A TimeSpan becomes a Date by adding it to ZeroDate, which is the same base
                    ' ConvertStringToDate uses for time-only text.
                    objNewValue = FENSALIXDateTimeLibrary.ZeroDate.Add(CType(SourceValue, TimeSpan))
                ElseIf DestinationType.IsAssignableFrom(SourceType) Then
                    Return SourceValue
                Else
                    Throw New FENSALIXTechnicalException("Can't convert from type " & SourceType.Name & " to " & DestinationType.Name)
                End If

            Else
                ' The IConvertible fallback, for example Integer 5 to Double 5.0, uses the current
                ' culture.
                objNewValue = System.Convert.ChangeType(SourceValue, DestinationType, Globalization.CultureInfo.CurrentCulture)
            End If
        End If

        Return objNewValue
    End Function

    Private Shared Function IsIConvertible(Value As Object) As Boolean
        Return TypeOf (Value) Is IConvertible
    End Function

    Public Shared Function IsIEnumerable(Value As Object) As Boolean
        Return TypeOf (Value) Is IEnumerable
    End Function

    ''' <summary>
    ''' For any type that is not Nullable, including generic collections, Nullable.GetUnderlyingType
    ''' returns Nothing. Callers use that Nothing to tell Nullable destinations apart from other
    ''' generics.
    ''' </summary>
    Protected Shared Function GetNullableUnderlyingType(Type As Type) As Type
        'Special retrieval of underlying type for speed up
        If Type Is typNullableInteger Then
            Return FENSALIXTypeLibrary.IntegerType
        ElseIf Type Is typNullableBoolean Then
            Return FENSALIXTypeLibrary.BooleanType
        ElseIf Type Is typNullableDateTime Then
            Return FENSALIXTypeLibrary.DateType
        ElseIf Type Is typNullableByte Then
            Return FENSALIXTypeLibrary.ByteType
        ElseIf Type Is typNullableGuid Then
            Return FENSALIXTypeLibrary.GuidType
        ElseIf Type Is typNullableDouble Then
            Return FENSALIXTypeLibrary.DoubleType
        ElseIf Type Is typNullableSingle Then
            Return FENSALIXTypeLibrary.SingleType
        ElseIf Type Is typNullableDecimal Then
            Return FENSALIXTypeLibrary.DecimalType
        ElseIf Type Is typNullableInt16 Then
            Return GetType(Int16)
        ElseIf Type Is typNullableInt32 Then
            Return GetType(Int32)
        ElseIf Type Is typNullableInt64 Then
            Return GetType(Int64)
        ElseIf Type Is typNullableChar Then
            Return GetType(Char)
        ElseIf Type Is typNullableTimespan Then
            Return FENSALIXTypeLibrary.TimespanType
        ElseIf Type Is typNullableColumnType Then
            Return typColumnType
        Else
            Return Nullable.GetUnderlyingType(Type)
        End If
    End Function

    Private Function IsDateFormatNOW(ByVal strDate As String) As Boolean

        ' The test is a case-insensitive prefix, so "now", "NOW" and any longer text beginning
        ' with those letters all count.
        If strDate.StartsWith("Now", StringComparison.OrdinalIgnoreCase) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Words are compared without regard to case, while digits must match exactly. "-1" counts as
    ''' True, and any other text gives Nothing rather than False.
    ''' </summary>
    Private Shared Function ConvertStringToBoolean(strValue As String) As Boolean?
        If String.Equals(strValue, "False", StringComparison.OrdinalIgnoreCase) Then
            Return New Boolean?(False)
        ElseIf String.Equals(strValue, "True", StringComparison.OrdinalIgnoreCase) Then
            Return New Boolean?(True)
        ElseIf String.Equals(strValue, "No", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(strValue, "N", StringComparison.OrdinalIgnoreCase) OrElse strValue = "0" Then
            Return New Boolean?(False)
        ElseIf String.Equals(strValue, "Yes", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(strValue, "Y", StringComparison.OrdinalIgnoreCase) OrElse strValue = "1" OrElse strValue = "-1" Then
            Return New Boolean?(True)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Empty text gives Nothing. Otherwise single quotes are stripped first, then double quotes,
    ''' and text beginning with "Now" gives the current time. ISO-style text with "T" at index 10
    ''' takes a fast path, and everything else is parsed with the application culture. If the
    ''' trimmed text matches TimeRegEx, the date part is replaced by ZeroDate, so "14:30" gives
    ''' ZeroDate plus 14 hours 30 minutes.
    ''' </summary>
    Protected Overridable Function ConvertStringToDate(Value As String) As Date?
        If Len(Value) = 0 Then
            Return Nothing
        Else
            Value = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(Value, "'")
            Value = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(Value, """")

            If Me.IsDateFormatNOW(Value) Then
                Return FENSALIXDateTimeLibrary.Now
            End If

            Dim ConvertedValue As Date?

            'Special date format conversions that don't get picked up (quick conversions)
            'Important - Two spaces can occur (and the Trim function won't remove them)
            If Len(Value) = 27 AndAlso Value.IndexOf("T"c) = 10 Then
                'E.g. '2016-11-09T00:00:00.0000000'
                ConvertedValue = CDate(Value)
            Else
                ' With every space removed, text at least 24 characters long that has "T" at index
                ' 10 can still take the fast path.
                Dim tmpValue As String = Value.Replace(" ", "")
                If Len(tmpValue) >= 24 AndAlso tmpValue.IndexOf("T"c) = 10 Then
                    ConvertedValue = CDate(tmpValue)
                End If
            End If

            If Not ConvertedValue.HasValue Then
                'Use application locale as default for the conversion
                Dim objCulture As Globalization.CultureInfo = FENSALIXEnvironmentLibrary.ApplicationCulture

                'Try to convert the string to a date value (OK)
                Try
                    ' A parse failure is wrapped in a FENSALIXTechnicalException that quotes the
                    ' text and keeps the original exception as the inner one.
                    ConvertedValue = DateTime.Parse(Value, objCulture, Globalization.DateTimeStyles.AllowWhiteSpaces)
                Catch ex As Exception
                    Throw New FENSALIXTechnicalException("Can't convert the string value ('" & Value & "') to a recognised date format.", ex)
                End Try
            End If
            ' The time-only check runs on trimmed text, but only after a successful parse, so it
            ' never masks a parse error.
            If ConvertedValue.HasValue Then
                Value = Trim(Value)
                If FENSALIXGeneralRegExLibrary.TimeRegEx.IsMatch(Value) Then
                    'Strip the date out of the result, so the time is only!
                    ConvertedValue = FENSALIXDateTimeLibrary.ZeroDate.Add(ConvertedValue.Value.TimeOfDay)
                End If

            End If
            Return ConvertedValue
        End If
    End Function

    ''' <summary>
    ''' In a custom format, "/" is replaced by the culture's date separator. Any option other than
    ''' DateOnly or TimeOnly uses the culture's default full date and time text.
    ''' </summary>
    Protected Overridable Function ConvertDateToStringCore(Value As Date, Format As DateTimeOptions) As String
        If Format = DateTimeOptions.DateOnly Then
            Return Value.ToString("dd/MM/yyyy")
        ElseIf Format = DateTimeOptions.TimeOnly Then
            Return Value.ToString("HH:mm")
        Else
            Return Value.ToString
        End If
    End Function


    ''' <summary>
    ''' Byte arrays are written as Base64, and ConvertStringToByteArray decodes them, so the two
    ''' form a round trip.
    ''' </summary>
    Protected Overridable Function ConvertByteArrayToString(value As Byte()) As String
        Return System.Convert.ToBase64String(value)
    End Function

    ''' <summary>
    ''' Convert.FromBase64String throws a FormatException for text that is not valid Base64.
    ''' </summary>
    Protected Overridable Function ConvertStringToByteArray(value As String) As Byte()
        Return System.Convert.FromBase64String(value)
    End Function


    ''' <summary>
    ''' Each element goes through Convert(Of String), so Doubles use the "r" format, and the
    ''' elements are joined with commas. {1,2,3} gives "1,2,3", which ConvertToIEnumerable splits
    ''' back apart.
    ''' </summary>
    Protected Function ConvertFromIEnumerableToString(value As IEnumerable) As String
        Dim Elements As New List(Of String)
        For Each ObjectValue As Object In value
            Elements.Add(FENSALIXDataTypeConverter.Convert(Of String)(ObjectValue))
        Next
        Return String.Join(",", Elements)
    End Function

    ''' <summary>
    ''' Trims the text and removes one leading currency or hash sign. "$12" becomes "12". In the
    ''' negative case, Replace removes every occurrence of the symbol, so "-$12" becomes "-12".
    ''' Signs placed after the number and thousands separators are left untouched, and empty or
    ''' Nothing input is returned as it came.
    ''' </summary>
    Protected Overridable Function CleanTextForNumericValueCore(Value As String) As String
        If Len(Value) > 0 Then
            Value = Value.Trim
            If Value.StartsWith("-£") OrElse
               Value.StartsWith("-$") OrElse
               Value.StartsWith("-€") OrElse
               Value.StartsWith("-¥") OrElse
               Value.StartsWith("-#") Then
                Value = Value.Replace(Value.Substring(1, 1), String.Empty)
            ElseIf Value.StartsWith("£") OrElse
                   Value.StartsWith("$") OrElse
                   Value.StartsWith("€") OrElse
                   Value.StartsWith("¥") OrElse
                   Value.StartsWith("#") Then
                Value = Value.Substring(1)
            End If

        End If
        Return Value
    End Function

    ''' <summary>
    ''' The description is chosen by TypeCode. Nullable types report TypeCode.Object and therefore
    ''' show their type Name.
    ''' </summary>
    Protected Overridable Function GetTypeDescriptionCore(typ As Type, VerboseDescription As Boolean) As String
        Select Case Type.GetTypeCode(typ)
            Case TypeCode.DateTime
                If VerboseDescription Then
                    Return "Date and Time (i.e. Format as dd/MMM/yyyy hh:mm:ss)"
                Else
                    Return "Date and Time"
                End If
            Case TypeCode.Boolean
                If VerboseDescription Then
                    Return "Boolean (True/False or Yes/No)"
                Else
                    Return "Boolean"
                End If
            ' SByte and UInt16 are grouped here but have no range set, so even the verbose text is
            ' plain "Integer Number". Int32 verbose gives "Integer Number (in the range
            ' -2147483648 to 2147483647)".
            Case TypeCode.SByte, TypeCode.Byte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.Int64
                If VerboseDescription Then
                    Dim MinValue As Object = Nothing
                    Dim MaxValue As Object = Nothing
                    Select Case Type.GetTypeCode(typ)
                        Case TypeCode.Byte
                            MinValue = CByte(0)
                            MaxValue = CByte(255)
                        Case TypeCode.Int16
                            MinValue = CShort(-32768)
                            MaxValue = CShort(32767)
                        Case TypeCode.Int32
                            MinValue = CInt(Int32.MinValue)
                            MaxValue = Int32.MaxValue
                        Case TypeCode.Int64
                            MinValue = CLng(Int64.MinValue)
                            MaxValue = Int64.MaxValue
                    End Select
                    If MinValue Is Nothing Then
                        Return "Integer Number"
                    Else
                        Return "Integer Number (in the range " & MinValue.ToString & " to " & MaxValue.ToString & ")"
                    End If
                Else
                    Return "Integer Number"
                End If
            Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal
                Return "Number"
            Case Else
                Return typ.Name
        End Select

    End Function

    ''' <summary>
    ''' Blank input gives Nothing. Strings are parsed by member name without regard to case, and
    ''' Enum.Parse throws for unknown names. Other values go through Enum.ToObject, so 2 gives the
    ''' member with value 2, even when no member has that value.
    ''' </summary>
    Protected Overridable Function GetEnumFromValueCore(EnumType As Type, Value As Object) As Object
        If FENSALIXBlankLibrary.IsBlank(Value) Then
            Return Nothing
        ElseIf Value.GetType Is FENSALIXTypeLibrary.StringType Then
            Return System.Enum.Parse(EnumType, Value.ToString, True)
        Else
            Return System.Enum.ToObject(EnumType, Value)
        End If

    End Function

    ''' <summary>
    ''' The checks run in order, and the first True wins. Types whose names start with "int" and
    ''' Byte convert to each other whatever their widths, so Int64 to Byte is allowed. Int32 to
    ''' Double passes the numeric-to-floating test. With Optimistic set, any type may go to String
    ''' and String may go to any type.
    ''' </summary>
    Protected Overridable Function AllowImplicitConvertCore(FromDataType As Type, ToDataType As Type, Optimistic As Boolean) As Boolean
        If FromDataType Is ToDataType Then
            Return True

        ElseIf ToDataType Is FENSALIXTypeLibrary.StringType AndAlso Optimistic Then
            Return True

        Else
            If FromDataType.Name.StartsWith("int", StringComparison.OrdinalIgnoreCase) OrElse FromDataType Is GetType(Byte) Then
                If ToDataType.Name.StartsWith("int", StringComparison.OrdinalIgnoreCase) OrElse ToDataType Is GetType(Byte) Then
                    Return True
                End If
            End If

            ' Double and Single convert to each other.
            If (FromDataType Is FENSALIXTypeLibrary.DoubleType OrElse FromDataType Is FENSALIXTypeLibrary.SingleType) AndAlso (ToDataType Is FENSALIXTypeLibrary.DoubleType OrElse ToDataType Is FENSALIXTypeLibrary.SingleType) Then
                Return True

            ElseIf FromDataType Is GetType(Char) AndAlso ToDataType Is FENSALIXTypeLibrary.StringType Then
                Return True

            ElseIf FromDataType Is GetType(Byte) OrElse FromDataType Is GetType(Int16) OrElse FromDataType Is GetType(Int32) OrElse FromDataType Is GetType(Int64) OrElse FromDataType Is GetType(Decimal) OrElse FromDataType Is FENSALIXTypeLibrary.DoubleType OrElse FromDataType Is FENSALIXTypeLibrary.SingleType Then
                If ToDataType Is GetType(Decimal) OrElse ToDataType Is FENSALIXTypeLibrary.DoubleType OrElse ToDataType Is FENSALIXTypeLibrary.SingleType Then
                    Return True
                End If

            ElseIf FromDataType Is FENSALIXTypeLibrary.StringType AndAlso Optimistic Then
                Return True
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' If the types alone do not allow the conversion, a trial Convert decides. "12" to Integer is
    ''' True, "abc" to Integer is False, and "" to Integer is True because ConvertCore turns empty
    ''' text into Nothing without raising an exception.
    ''' </summary>
    Protected Overridable Function AllowImplicitConvertValueCore(Value As Object, ToDataType As Type) As Boolean
        ' Value must not be Nothing, because its runtime type is read on the next line.
        FENSALIXCheck.CheckNotNothing(Value, "Value")
        If AllowImplicitConvertCore(Value.GetType, ToDataType, False) Then
            Return True
        Else
            Try
                FENSALIXDataTypeConverter.Convert(Value, ToDataType)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

End Class
