''' <summary>
''' Tests for null and blank values. Null is Nothing, DBNull or a null SQL type; blank is null
''' or an empty string.
''' </summary>
Public NotInheritable Class FENSALIXBlankLibrary

    Private Sub New()
    End Sub

    Public Shared Function IsNull(ByVal Value As Object) As Boolean
        If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return True
        Dim NullableValue = TryCast(Value, System.Data.SqlTypes.INullable)
        Return NullableValue IsNot Nothing AndAlso NullableValue.IsNull
    End Function

    Public Shared Function IsBlank(ByVal Value As Object) As Boolean
        If IsNull(Value) Then Return True
        If TypeOf Value Is String Then Return DirectCast(Value, String).Length = 0
        Return False
    End Function

    ''' <summary>As IsBlank, but a string of only white space also counts as blank.</summary>
    Public Shared Function IsBlankIgnoreSpaces(ByVal Value As Object) As Boolean
        If IsNull(Value) Then Return True
        If TypeOf Value Is String Then Return DirectCast(Value, String).Trim().Length = 0
        Return False
    End Function

    Public Shared Function IsNotBlank(ByVal Value As Object) As Boolean
        Return Not IsBlank(Value)
    End Function

    ''' <summary>Returns Value, or DefaultValue when Value is blank.</summary>
    Public Shared Function NoBlank(Of T)(ByVal Value As T, ByVal DefaultValue As T) As T
        If IsBlank(Value) Then Return DefaultValue
        Return Value
    End Function

    ''' <summary>Returns Value, or DefaultValue when Value is null.</summary>
    Public Shared Function NoNull(Of T)(ByVal Value As T, ByVal DefaultValue As T) As T
        If IsNull(Value) Then Return DefaultValue
        Return Value
    End Function

End Class
