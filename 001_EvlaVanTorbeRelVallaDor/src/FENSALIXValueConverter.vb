' Json.NET converter for value types. Values are written unchanged, and on read each token is
' converted to the target type, or to a nullable's underlying type.
Imports Newtonsoft.Json

Public Class FENSALIXValueConverter
  Inherits Newtonsoft.Json.JsonConverter

  Public Overrides Sub WriteJson(ByVal writer As Newtonsoft.Json.JsonWriter, ByVal value As Object, ByVal serializer As Newtonsoft.Json.JsonSerializer)
    writer.WriteValue(value)
  End Sub

  Public Overrides Function ReadJson(ByVal reader As Newtonsoft.Json.JsonReader, ByVal objectType As Type, ByVal existingValue As Object, ByVal serializer As Newtonsoft.Json.JsonSerializer) As Object

    If reader.Value IsNot Nothing AndAlso reader.Value.GetType Is GetType(String) Then
      ' Enclosing double quotes are stripped before conversion. Tokens that are not strings are
      ' changed to the target type where possible, with Nothing for a JSON null.
      Return FENSALIXDataTypeConverter.Convert(FENSALIXStringLibrary.EnsureStringIsNotEnclosed(reader.Value.ToString, """"), objectType)
    ElseIf reader.Value IsNot Nothing AndAlso TypeOf reader.Value Is IConvertible AndAlso GetType(IConvertible).IsAssignableFrom(If(Nullable.GetUnderlyingType(objectType), objectType)) Then
      Dim targetType As Type = If(Nullable.GetUnderlyingType(objectType), objectType)
      ' Enums go through ToObject because ChangeType cannot produce them; the integer 2 gives the
      ' member whose value is 2.
      If targetType.IsEnum Then Return [Enum].ToObject(targetType, reader.Value)
      Return System.Convert.ChangeType(reader.Value, targetType, Globalization.CultureInfo.InvariantCulture)
    Else
      ' Other tokens, such as null or values that cannot be converted, are returned as they are.
      Return reader.Value
    End If

  End Function

  Public Overrides Function CanConvert(ByVal objectType As System.Type) As Boolean
    ' Nullable structs are value types too, so they are also accepted.
    Return objectType.IsValueType
  End Function

End Class
