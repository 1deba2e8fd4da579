' Stands in for the ProSolution API, which ProAPI forwards its data calls to and which can't be had here. It serves
' the routes ProAPI calls from its own data file (ProSolutionData.json): api/v1/{dataset}/data filtered by the query
' parameters ProAPI sends (a field's name for equality, <field>GreaterThanOrEquals / <field>LessThanOrEquals for
' dates, _sortOrder asc|desc by the dataset's key) and paged by page/pageSize with a pagination object; and
' api/v1/EnrolmentRequests/applicantPICS, GET one by id and POST a new one. Every call needs a bearer token.
' Usage: mono ProSolutionAPI.exe PORT [DATAFILE]   (listens on 127.0.0.1 only)
Imports System.Collections.Specialized
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Module Program

    Private Data As JObject
    Private ReadOnly DataLock As New Object

    Public Function Main(args As String()) As Integer
        Dim port As Integer
        If args.Length < 1 OrElse Not Integer.TryParse(args(0), port) Then
            Console.Error.WriteLine("usage: ProSolutionAPI.exe PORT [DATAFILE]")
            Return 2
        End If
        Dim dataFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ProSolutionData.json"))
        Using reader As New JsonTextReader(New StringReader(File.ReadAllText(dataFile))) With {.DateParseHandling = DateParseHandling.None}
            Data = JObject.Load(reader)
        End Using

        Dim listener As New HttpListener()
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        listener.Start()
        Console.WriteLine($"ProSolution API stand-in listening on http://127.0.0.1:{port}/")
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub(state) Serve(context))
        Loop
    End Function

    Private Sub Serve(context As HttpListenerContext)
        Dim answer As (Status As Integer, Body As JToken)
        Try
            Dim body As String
            Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                body = reader.ReadToEnd()
            End Using
            answer = Handle(context.Request.HttpMethod, context.Request.Url.AbsolutePath, context.Request.QueryString,
                            context.Request.Headers("Authorization"), context.Request.UserAgent, body)
        Catch ex As Exception
            answer = (500, Message(ex.Message))
        End Try
        Console.WriteLine($"{context.Request.HttpMethod} {context.Request.Url.PathAndQuery} -> {answer.Status}")

        Dim bytes As Byte() = Encoding.UTF8.GetBytes(answer.Body.ToString(Formatting.None))
        context.Response.StatusCode = answer.Status
        context.Response.ContentType = "application/json; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    Private Function Handle(method As String, path As String, query As NameValueCollection, authorization As String, userAgent As String, body As String) As (Integer, JToken)
        If authorization Is Nothing OrElse Not authorization.StartsWith("Bearer ", StringComparison.OrdinalIgnoreCase) Then
            Return (401, Message("A bearer token is required."))
        End If

        Dim segments As String() = path.Trim("/"c).Split("/"c)
        If segments.Length < 4 OrElse Not Named(segments(0), "api") OrElse Not Named(segments(1), "v1") Then Return (404, Message("No such resource."))

        ' api/v1/{dataset}/data
        If segments.Length = 4 AndAlso Named(segments(3), "data") AndAlso method = "GET" Then
            Dim dataset As JProperty = Data.Properties().FirstOrDefault(Function(p) Named(p.Name, segments(2)) AndAlso p.Name <> "applicantPICS")
            If dataset IsNot Nothing Then Return Search(CType(dataset.Value, JObject), query)
        End If

        ' api/v1/EnrolmentRequests/applicantPICS[/{enrolmentRequestId}]
        If Named(segments(2), "EnrolmentRequests") AndAlso Named(segments(3), "applicantPICS") Then
            If method = "GET" AndAlso segments.Length = 5 Then Return GetApplicant(segments(4))
            If method = "POST" AndAlso segments.Length <= 5 Then Return AddApplicant(body, userAgent)
        End If

        Return (404, Message("No such resource."))
    End Function

    Private Function Search(dataset As JObject, query As NameValueCollection) As (Integer, JToken)
        Dim keyField As String = dataset("key").ToString()
        Dim rows As IEnumerable(Of JObject)
        SyncLock DataLock
            rows = dataset("items").Cast(Of JObject)().ToList()
        End SyncLock
        Dim known As New HashSet(Of String)(rows.SelectMany(Function(r) r.Properties().Select(Function(p) p.Name)), StringComparer.OrdinalIgnoreCase)

        Dim page As Integer = 1, pageSize As Integer = 10, descending As Boolean = False
        For Each name As String In query.AllKeys
            If name Is Nothing Then Continue For
            Dim value As String = query(name)
            Select Case name.ToLowerInvariant()
                Case "_proapiversion"
                Case "page"
                    If Not Integer.TryParse(value, page) OrElse page < 1 Then Return (400, Message("page must be a whole number from 1."))
                Case "pagesize"
                    If Not Integer.TryParse(value, pageSize) OrElse pageSize < 1 OrElse pageSize > 100 Then Return (400, Message("pageSize must be a whole number from 1 to 100."))
                Case "_sortorder"
                    If Not {"asc", "desc"}.Contains(value.ToLowerInvariant()) Then Return (400, Message("_sortOrder must be asc or desc."))
                    descending = value.Equals("desc", StringComparison.OrdinalIgnoreCase)
                Case Else
                    Dim isFrom As Boolean = name.EndsWith("GreaterThanOrEquals", StringComparison.OrdinalIgnoreCase)
                    Dim isTo As Boolean = name.EndsWith("LessThanOrEquals", StringComparison.OrdinalIgnoreCase)
                    Dim field As String = If(isFrom, name.Substring(0, name.Length - 19), If(isTo, name.Substring(0, name.Length - 16), name))
                    If Not known.Contains(field) Then Return (400, Message($"Unknown filter: {name}."))
                    If isFrom OrElse isTo Then
                        Dim bound As Date
                        If Not Date.TryParse(value, CultureInfo.InvariantCulture, DateTimeStyles.None, bound) Then Return (400, Message($"{name} must be a date."))
                        rows = rows.Where(Function(r)
                                              Dim d As Date? = FieldDate(r, field)
                                              Return d.HasValue AndAlso If(isFrom, d.Value >= bound, d.Value <= bound)
                                          End Function).ToList()
                    Else
                        rows = rows.Where(Function(r) String.Equals(r.GetValue(field, StringComparison.OrdinalIgnoreCase)?.ToString(), value, StringComparison.OrdinalIgnoreCase)).ToList()
                    End If
            End Select
        Next

        rows = If(descending, rows.OrderByDescending(Function(r) CType(r(keyField), JValue)), rows.OrderBy(Function(r) CType(r(keyField), JValue))).ToList()
        Dim total As Integer = rows.Count()
        Return (200, New JObject From {
            {"data", New JArray(rows.Skip((page - 1) * pageSize).Take(pageSize))},
            {"pagination", New JObject From {
                {"page", page}, {"pageSize", pageSize}, {"totalRecords", total}, {"totalPages", CInt(Math.Ceiling(total / pageSize))}}}
        })
    End Function

    Private Function GetApplicant(idText As String) As (Integer, JToken)
        SyncLock DataLock
            Dim found As JObject = Data("applicantPICS")("items").Cast(Of JObject)().FirstOrDefault(Function(r) r("enrolmentRequestId").ToString() = idText)
            If found Is Nothing Then Return (404, Message($"Enrolment request {idText} does not exist."))
            Return (200, found.DeepClone())
        End SyncLock
    End Function

    ''' <summary>
    ''' Stores an applicant. A browser user agent gets its failures as 200 with status "failed", as ProAPI expects.
    ''' </summary>
    Private Function AddApplicant(body As String, userAgent As String) As (Integer, JToken)
        Dim failedStatus As Integer = If((If(userAgent, "")).Contains("Mozilla"), 200, 400)
        Dim applicant As JObject
        Try
            applicant = JObject.Parse(body)
        Catch ex As JsonReaderException
            Return (400, Message("The body is not a JSON object."))
        End Try

        Dim warnings As New JArray()
        For Each required In {"offeringId", "firstName", "surname"}
            If String.IsNullOrWhiteSpace(applicant(required)?.ToString()) Then
                warnings.Add(New JObject From {{"Columns", required}, {"Message", $"{required} is required."}})
            End If
        Next
        If warnings.Count > 0 Then Return (failedStatus, New JObject From {{"status", "failed"}, {"warnings", warnings}})

        SyncLock DataLock
            Dim offeringId As String = applicant("offeringId").ToString()
            If Not Data("apiOfferingPICS")("items").Any(Function(o) o("offeringId").ToString() = offeringId) Then
                Return (failedStatus, New JObject From {{"status", "failed"}, {"errorCode", 404},
                        {"exception", New JObject From {{"type", "System.Collections.Generic.KeyNotFoundException"}, {"message", $"Offering {offeringId} does not exist."}, {"stackTrace", ""}}}})
            End If

            Dim items As JArray = CType(Data("applicantPICS")("items"), JArray)
            Dim newId As Integer = If(items.Any(), items.Max(Function(r) CInt(r("enrolmentRequestId"))), 0) + 1
            Dim record As New JObject From {{"enrolmentRequestId", newId}}
            For Each field In {"offeringId", "firstName", "surname", "email", "dateOfBirth"}
                record(field) = If(applicant(field), JValue.CreateNull())
            Next
            items.Add(record)
            If String.IsNullOrWhiteSpace(applicant("email")?.ToString()) Then
                warnings.Add(New JObject From {{"Columns", "email"}, {"Message", "No email address: no confirmation is sent."}})
            End If
            Return (200, New JObject From {{"status", "success"}, {"recordId", newId}, {"warnings", warnings}})
        End SyncLock
    End Function

    Private Function FieldDate(row As JObject, field As String) As Date?
        Dim token As JToken = row.GetValue(field, StringComparison.OrdinalIgnoreCase)
        Dim d As Date
        If token Is Nothing OrElse token.Type = JTokenType.Null OrElse Not Date.TryParse(token.ToString(), CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return Nothing
        Return d
    End Function

    Private Function Named(a As String, b As String) As Boolean
        Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function Message(text As String) As JObject
        Return New JObject From {{"message", text}}
    End Function

End Module
