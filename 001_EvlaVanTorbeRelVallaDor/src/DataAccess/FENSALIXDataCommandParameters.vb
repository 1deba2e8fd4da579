' Describes one database command as a serializable value: its text and type, the data source name,
' timeout and caching settings, the user properties it runs under, and a set of named parameters
' kept in a sorted dictionary. Callers build it through the constructors and the AddParameter
' family, then read the parameters back as name or object arrays in key order. Only members marked
' DataMember travel through a data contract serializer, and the Parameters property flattens the
' dictionary to an array for that and rebuilds it on the way in. GetCommandTextAsUniqueString
' folds the text and parameter values into one string that does not depend on the order parameters
' were added.
Imports System.Text
Imports System.Runtime.Serialization

Namespace DataAccess
    <DataContract()>
    Public Class FENSALIXDataCommandParameters
        Implements ICCCUserProps

        ''' <summary>
        ''' One named parameter. The shorter constructors leave MaxTextLength at 0 and, for the
        ''' three-argument form, DataType at Nothing. SourceColumnName and RowVersion are set only
        ''' by AddColumnParameter.
        ''' </summary>
        <DataContract()>
        Public Class FENSALIXDataCommandParameter
            <DataMember()>
            Public Property ParameterName As String
            <DataMember()>
            Public Property Direction As ParameterDirection
            <DataMember()>
            Public Property DataType As Type
            <DataMember()>
            Public Property MaxTextLength As Integer
            <DataMember()>
            Public Property Value As Object
            <DataMember()>
            Public Property SourceColumnName As String
            <DataMember()>
            Public Property RowVersion As RowVersion

            Public Sub New()
                ' Public default constructor.
            End Sub

            Public Sub New(ByVal ParameterName As String, ByVal Value As Object, ByVal Direction As ParameterDirection, ByVal DataType As Type, ByVal MaxTextLength As Integer)
                Me.ParameterName = ParameterName
                Me.Value = Value
                Me.Direction = Direction
                Me.DataType = DataType
                Me.MaxTextLength = MaxTextLength
            End Sub
            Public Sub New(ByVal ParameterName As String, ByVal Value As Object, ByVal Direction As ParameterDirection, ByVal DataType As Type)
                Me.New(ParameterName, Value, Direction, DataType, 0)
            End Sub
            Public Sub New(ByVal ParameterName As String, ByVal Value As Object, ByVal Direction As ParameterDirection)
                Me.New(ParameterName, Value, Direction, Nothing, 0)
            End Sub
        End Class
        ''' <summary>
        ''' Keyed by ParameterName under the default string comparer, so names that differ only in
        ''' case are separate entries. The key is not updated if a parameter's ParameterName is
        ''' changed after it was added.
        ''' </summary>
        Private params As New SortedDictionary(Of String, FENSALIXDataCommandParameter)
        <DataMember()> Public Property CommandText As String
        <DataMember()> Public Property CommandType As CommandType
        ''' <summary>
        ''' UserProps is left unset here, but its getter still falls back to the holder's current
        ''' value.
        ''' </summary>
        Public Sub New()
            TimeoutType = TimeOutType.ShortOperations
            AllowDataCaching = True
            CommandTimeoutFactor = 1.0F
        End Sub
        ''' <summary>
        ''' Unlike the System.Data overload, this one stores the holder's current user props in the
        ''' field when none is passed, so later changes to the holder do not affect this instance.
        ''' </summary>
        Public Sub New(ByVal CommandText As String, ByVal CommandType As CommandType, ByVal DataSourceName As String, Optional ByVal UserProps As FENSALIXUserProps = Nothing)
            TimeoutType = TimeOutType.ShortOperations
            AllowDataCaching = True
            CommandTimeoutFactor = 1.0F
            Me.CommandText = CommandText
            Me.CommandType = CommandType
            Me.DataSourceName = DataSourceName
            m_UserProps = UserProps
            If m_UserProps Is Nothing Then m_UserProps = FENSALIXUserPropsHolder.CurrentUserProps
        End Sub
        ''' <summary>
        ''' Any System.Data command type other than StoredProcedure, such as TableDirect, is mapped
        ''' to Text.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Sub New(ByVal CommandText As String, ByVal CommandType As System.Data.CommandType, ByVal DataSourceName As String, Optional ByVal UserProps As FENSALIXUserProps = Nothing)
            TimeoutType = TimeOutType.ShortOperations
            AllowDataCaching = True
            CommandTimeoutFactor = 1.0F
            Me.CommandText = CommandText
            If CommandType = System.Data.CommandType.StoredProcedure Then
                Me.CommandType = DataAccess.CommandType.StoredProcedure
            Else
                Me.CommandType = DataAccess.CommandType.Text
            End If
            Me.DataSourceName = DataSourceName
            Me.UserProps = UserProps
            ' Because the getter already falls back to the holder, this test is true only when the
            ' holder is also empty. In that case the field stays Nothing and later reads keep
            ' following the holder.
            If Me.UserProps Is Nothing Then Me.UserProps = FENSALIXUserPropsHolder.CurrentUserProps
        End Sub
        <DataMember()> Public Property DataSourceName As String
        <DataMember()> Public Property TimeoutType As TimeOutType
        ''' <summary>
        ''' A Boolean view of TimeoutType that is not serialized. Setting False always writes
        ''' ShortOperations, whatever TimeoutType held before.
        ''' </summary>
        Public Property UseLongTimeOut As Boolean
            Get
                Return TimeoutType = TimeOutType.LongOperations
            End Get
            Set(value As Boolean)
                If value Then
                    TimeoutType = TimeOutType.LongOperations
                Else
                    TimeoutType = TimeOutType.ShortOperations
                End If
            End Set
        End Property
        Public ReadOnly Property ShouldUseDataCaching As Boolean
            Get
                ' Len returns 0 for Nothing, so a missing or empty data source name disables
                ' caching even when AllowDataCaching is True.
                Return AllowDataCaching AndAlso Len(DataSourceName) > 0
            End Get
        End Property
        <DataMember()> Public Property AllowDataCaching As Boolean

        Private m_UserProps As FENSALIXUserProps
        ''' <summary>
        ''' The explicitly set value wins. Otherwise the value comes from the holder at the time of
        ''' each read, and the result is Nothing only when both are empty. It is not a DataMember,
        ''' so it is not serialized.
        ''' </summary>
        Public Property UserProps As FENSALIXUserProps Implements ICCCUserProps.UserProps
            Get
                Dim Result As FENSALIXUserProps = Nothing
                If m_UserProps IsNot Nothing Then Result = m_UserProps
                If Result Is Nothing AndAlso FENSALIXUserPropsHolder.CurrentUserProps IsNot Nothing Then Result = FENSALIXUserPropsHolder.CurrentUserProps
                Return Result
            End Get
            Set(value As FENSALIXUserProps)
                m_UserProps = value
            End Set
        End Property
        ''' <summary>
        ''' Every overload except the one taking ReplaceAnyExistingValue passes False, so adding a
        ''' name that already exists makes SortedDictionary.Add throw ArgumentException.
        ''' </summary>
        Public Function AddParameter(ByVal ParameterName As String, ByVal ParameterValue As Object) As FENSALIXDataCommandParameter
            Return AddParameter(ParameterName, ParameterValue, ParameterDirection.Input, False, Nothing, 0)
        End Function
        Public Function AddParameter(ByVal ParameterName As String, ByVal ParameterValue As Object, ByVal Direction As ParameterDirection) As FENSALIXDataCommandParameter
            Return AddParameter(ParameterName, ParameterValue, Direction, False, Nothing, 0)
        End Function
        Public Function AddParameter(ByVal ParameterName As String, ByVal ParameterValue As Object, ByVal Direction As ParameterDirection, ByVal DataType As Type) As FENSALIXDataCommandParameter
            Return AddParameter(ParameterName, ParameterValue, Direction, False, DataType, 0)
        End Function
        Public Function AddParameter(ByVal ParameterName As String, ByVal ParameterValue As Object, ByVal Direction As ParameterDirection, ByVal DataType As Type, ByVal MaxTextLength As Integer) As FENSALIXDataCommandParameter
            Return AddParameter(ParameterName, ParameterValue, Direction, False, DataType, MaxTextLength)
        End Function
        Public Function AddParameter(ByVal ParameterName As String, ByVal ParameterValue As Object, ByVal Direction As ParameterDirection, ByVal ReplaceAnyExistingValue As Boolean, ByVal DataType As Type) As FENSALIXDataCommandParameter
            Return AddParameter(ParameterName, ParameterValue, Direction, ReplaceAnyExistingValue, DataType, 0)
        End Function
        Public Function AddParameter(ByVal ParameterName As String, ByVal ParameterValue As Object, ByVal Direction As ParameterDirection, ByVal ReplaceAnyExistingValue As Boolean, ByVal DataType As Type, ByVal MaxTextLength As Integer) As FENSALIXDataCommandParameter
            Dim Param As FENSALIXDataCommandParameter
            ' On replace only Value changes. The existing Direction, DataType and MaxTextLength
            ' are kept, and the arguments for them are ignored.
            If ReplaceAnyExistingValue AndAlso params.ContainsKey(ParameterName) Then
                Param = params(ParameterName)
                Param.Value = ParameterValue
            Else
                Param = New FENSALIXDataCommandParameter(
                    ParameterName, ParameterValue, Direction, DataType, MaxTextLength)
                params.Add(ParameterName, Param)
            End If
            Return Param
        End Function
        ''' <summary>
        ''' Output and InputOutput map directly. Everything else, including Input and ReturnValue,
        ''' becomes Input.
        ''' </summary>
        Private Shared Function GetParameterDirection(ByVal Direction As System.Data.ParameterDirection) As DataAccess.ParameterDirection
            Dim result As DataAccess.ParameterDirection
            Select Case Direction
                Case System.Data.ParameterDirection.Output
                    result = DataAccess.ParameterDirection.Output
                Case System.Data.ParameterDirection.InputOutput
                    result = DataAccess.ParameterDirection.InputOutput
                Case Else
                    result = DataAccess.ParameterDirection.Input
            End Select
            Return result
        End Function
        Public Function AddColumnParameter(ByVal ParameterName As String, ByVal SourceColumnName As String, ByVal RowVersion As RowVersion, ByVal DataType As Type, ByVal MaxTextLength As Integer) As FENSALIXDataCommandParameter
            Dim Param As FENSALIXDataCommandParameter
            ' For an existing name only the column binding and row version change. Its value,
            ' direction, type and length stay as they were, and the DataType and MaxTextLength
            ' arguments are ignored.
            If params.ContainsKey(ParameterName) Then
                Param = params(ParameterName)
                Param.SourceColumnName = SourceColumnName
                Param.RowVersion = RowVersion
            Else
                Param = New FENSALIXDataCommandParameter(
                    ParameterName, Nothing, ParameterDirection.Input, DataType, MaxTextLength)
                Param.SourceColumnName = SourceColumnName
                Param.RowVersion = RowVersion
                params.Add(ParameterName, Param)
            End If
            Return Param
        End Function
        ''' <summary>
        ''' Unlike the default Item property, this returns Nothing instead of throwing when the name
        ''' is absent or Nothing.
        ''' </summary>
        Public Function FindParameter(ByVal ParameterName As String) As FENSALIXDataCommandParameter
            Dim Result As FENSALIXDataCommandParameter
            Try
                Result = params(ParameterName)
            Catch ex As Exception
                Result = Nothing
            End Try
            Return Result
        End Function

        Public Function AddParameterForTenantID(ByVal TenantIDValue As Integer?) As FENSALIXDataCommandParameter
            ' Uses the fixed name @TenantID_PK typed as Int32 without replacement, so a second
            ' call on the same instance throws. An empty Integer? is stored as Nothing.
            Return AddParameter("@TenantID_PK", TenantIDValue, ParameterDirection.Input, Type.GetType("System.Int32"))
        End Function

        Default Public ReadOnly Property Item(ByVal ParameterName As String) As FENSALIXDataCommandParameter
            Get
                Return params(ParameterName)
            End Get
        End Property
        Public Function GetParameterNames() As String()
            ' With no parameters the upper bound is -1, which gives an empty array. The names come
            ' out in sorted key order.
            Dim Result(params.Keys.Count - 1) As String
            params.Keys.CopyTo(Result, 0)
            Return Result
        End Function
        Public Function GetParameters() As FENSALIXDataCommandParameter()
            ' Returns a new array in key order, but its elements are the same parameter objects
            ' held in the dictionary, so editing them changes this command.
            Dim Result(params.Values.Count - 1) As FENSALIXDataCommandParameter
            params.Values.CopyTo(Result, 0)
            Return Result
        End Function
        ' NOTE: This property is purely to enable serialization (DataMember).
        ' The Add methods provide the only safe access to the class' parameter collection,
        ' which is a SortedDictionary(Of String, FENSALIXDataCommandParameter).
        ' This dictionary contains a String Key (Name) paired with a typed element.
        ' The semantics of this class property are to convert the internal private dictionary
        ' to a simple array of the contained elements, and ignore the dictionary keys.
        <DataMember()> Public Property Parameters As FENSALIXDataCommandParameter()
            Get
                Return GetParameters()
            End Get
            Set(value As FENSALIXDataCommandParameter())
                ' Data contract deserialization does not run field initializers, so params can be
                ' Nothing when this setter is reached.
                If params Is Nothing Then params = New SortedDictionary(Of String, FENSALIXDataCommandParameter)
                params.Clear()
                ' Names in the incoming array must be distinct and not Nothing, or Add throws
                ' partway through, leaving the dictionary holding only the parameters added so
                ' far.
                For Each param In value
                    ' Recreate the internal dictionary of FENSALIXDataCommandParameter, using the 
                    ' ParameterName property from each parameter in the array as the dictionary key.
                    Me.params.Add(param.ParameterName, param)
                Next
            End Set
        End Property
        <DataMember()> Public Property CommandTimeoutFactor As Single
        Public Function GetCommandTextAsUniqueString(Optional KeepOriginalCase As Boolean = False) As String
            ' A Nothing CommandText gives an empty builder. Each parameter then goes on its own
            ' line as name=value, in sorted key order.
            Dim sb As StringBuilder = New StringBuilder(Me.CommandText)
            Dim str As String
            For Each Param In GetParameters()
                sb.AppendLine()
                sb.Append(Param.ParameterName).Append("=").Append(FENSALIXDataTypeConverter.Convert(Of String)(Param.Value))
            Next
            ' Line breaks, including any inside CommandText, become spaces. For example, text
            ' GetOrders with @B and @A whose values convert to 2 and 1 gives "GetOrders @A=1
            ' @B=2", lowercased to "getorders @a=1 @b=2". DataSourceName and CommandType are not
            ' included.
            str = sb.ToString.Replace(vbCrLf, " ")
            If Not KeepOriginalCase Then str = str.ToLower
            Return str
        End Function

        Public Overrides Function ToString() As String
            ' Keeps the original case, unlike the default call.
            Return GetCommandTextAsUniqueString(True)
        End Function

        ''' <summary>
        ''' Has no DataMember, so it is not carried through serialization.
        ''' </summary>
        Public Property OriginalFileName As String
    End Class
End Namespace
