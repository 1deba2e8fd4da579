' Holds JSON helpers: a generic wrapper whose value property carries an array, a typed Newtonsoft
' deserializer, and a comma-joining payload merge.
Option Strict Off
Option Explicit On

Imports System.Web.HttpContext
Imports Newtonsoft.Json
Imports System.Reflection
Imports System.Timers
Imports Microsoft.Graph
Imports Microsoft.IdentityModel.Tokens
Imports Microsoft.Identity.Client
Imports System.Net.Mail
Imports System.ServiceModel.DomainServices
Imports Newtonsoft.Json.Linq


Public Class TeamResultList(Of T)
    ''' <summary>
    ''' A null array is omitted when serialized.
    ''' </summary>
    <JsonProperty(DefaultValueHandling:=DefaultValueHandling.Ignore)>
    Public Property value As T()

End Class

Friend Module Statics

    Public Function Deserialize(Of T)(result As String) As T
        Return JsonConvert.DeserializeObject(Of T)(result)
    End Function

    Function MergePayLoad(PayloadString As String, MergeString As String) As String
        ' A blank payload takes MergeString alone, avoiding a leading comma; "a" merged with "b"
        ' gives "a,b".
        If FENSALIXBlankLibrary.IsBlank(PayloadString) Then
            PayloadString = MergeString
        Else
            PayloadString = PayloadString & "," & MergeString
        End If
        Return PayloadString
    End Function

End Module
