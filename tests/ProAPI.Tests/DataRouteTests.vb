''' <summary>
''' GET Students, Organisations, Fees, Payments (with and without id) and Offerings: forwarded with the mapped query,
''' answered through the template.
''' </summary>
Public Class DataRouteTests

    Private Const StudentsPage As String = "{""data"":[{""refNo"":""S1002"",""firstForename"":""Ben"",""surname"":""Okafor"",""dateOfBirth"":""2005-11-02"",""email"":""b@example.org"",""mobileTel"":null,""postcode"":""LS6 2QT"",""lastModifiedAt"":""2024-02-21T14:05:00""}],""pagination"":{""page"":2,""pageSize"":1,""totalRecords"":5,""totalPages"":5}}"

    <Fact>
    Public Sub StudentsListForwardsMappedQueryAndReshapesPage()
        Dim r = Send("GET", "http://localhost/api/v1/Students?lastModifiedAfter=2024-01-01&sortOrder=desc&page=2&pageSize=1", StudentsPage)

        Assert.Equal(HttpStatusCode.OK, r.Response.StatusCode)
        Assert.Equal("http://127.0.0.1:5081/api/v1/apiStudent/data", r.Forwarded.RequestUri.GetLeftPart(UriPartial.Path))
        Dim q = ForwardedQuery(r.Forwarded)
        Assert.Equal({"2024-01-01", "desc", "2", "1"}, {q("lastModifiedAtGreaterThanOrEquals"), q("_sortOrder"), q("page"), q("pageSize")})
        Dim body = Json(r.Response)
        Assert.Equal("S1002", body("data")(0)("studentReference").ToString())
        Assert.Equal("Okafor", body("data")(0)("name")("last").ToString())
        Assert.Equal(JTokenType.Null, body("data")(0)("contact")("mobile").Type)
        Assert.Equal(5, CInt(body("pagination")("totalRecords")))
    End Sub

    <Fact>
    Public Sub StudentByRefNoIsOneReshapedObject()
        Dim r = Send("GET", "http://localhost/api/v1/Students/S1002", StudentsPage)

        Assert.Equal("S1002", ForwardedQuery(r.Forwarded)("refNo"))
        Dim body = Json(r.Response)
        Assert.Equal("S1002", body("studentReference").ToString())
        Assert.Equal("2024-02-21T14:05:00", body("lastModified").ToString())
        Assert.Null(body("pagination"))
    End Sub

    <Fact>
    Public Sub OrganisationsListMapsLastModifiedBefore()
        Dim r = Send("GET", "http://localhost/api/v1/Organisations?lastModifiedBefore=2024-06-01T00:00:00",
                     "{""data"":[{""organisationId"":3,""name"":""Northfield Academy"",""town"":""Bradford""}],""pagination"":{""page"":1}}")

        Assert.Equal("/api/v1/apiOrganisation/data", r.Forwarded.RequestUri.AbsolutePath)
        Assert.Equal("2024-06-01T00:00:00", ForwardedQuery(r.Forwarded)("lastModifiedAtLessThanOrEquals"))
        Assert.Equal("Bradford", Json(r.Response)("data")(0)("address")("town").ToString())
    End Sub

    <Fact>
    Public Sub FeeByIdFormatsAmountAsNumberNotDate()
        Dim r = Send("GET", "http://localhost/api/v1/Fees/4", "{""data"":[{""feeId"":4,""amount"":1200.5,""transactionOn"":""2024-03-10T00:00:00""}]}")

        Assert.Equal("/api/v1/apiFeeData/data", r.Forwarded.RequestUri.AbsolutePath)
        Assert.Equal("4", ForwardedQuery(r.Forwarded)("feeId"))
        Dim body = Json(r.Response)
        Assert.Equal("1200.50", body("amount").ToString())
        Assert.Equal("2024-03-10", body("transactionDate").ToString())
    End Sub

    <Fact>
    Public Sub PaymentsListMapsPaidAfterAndTransactionRef()
        Dim r = Send("GET", "http://localhost/api/v1/Payments?paidAfter=2024-02-01&originalTransactionRef=TX-5002",
                     "{""data"":[{""feePaymentId"":2,""originalTransactionReference"":""TX-5002""}],""pagination"":{}}")

        Dim q = ForwardedQuery(r.Forwarded)
        Assert.Equal("/api/v1/apiPaymentData/data", r.Forwarded.RequestUri.AbsolutePath)
        Assert.Equal({"2024-02-01", "TX-5002"}, {q("paidOnGreaterThanOrEquals"), q("originalTransactionReference")})
        Assert.Equal("TX-5002", Json(r.Response)("data")(0)("originalTransactionRef").ToString())
    End Sub

    <Fact>
    Public Sub UnknownIdIs404ButEmptyListIs200()
        Dim one = Send("GET", "http://localhost/api/v1/Payments/9", "{""data"":[],""pagination"":{}}")
        Dim list = Send("GET", "http://localhost/api/v1/Payments", "{""data"":[],""pagination"":{}}")

        Assert.Equal(HttpStatusCode.NotFound, one.Response.StatusCode)
        Assert.Contains("BPAC304", Json(one.Response)("detail").ToString())
        Assert.Equal(HttpStatusCode.OK, list.Response.StatusCode)
        Assert.Empty(Json(list.Response)("data"))
    End Sub

    <Fact>
    Public Sub ListWithoutPaginationKeepsItsData()
        Dim r = Send("GET", "http://localhost/api/v1/Organisations", "{""data"":[{""organisationId"":3,""name"":""Northfield Academy""}]}")

        Assert.Equal(HttpStatusCode.OK, r.Response.StatusCode)
        Assert.Equal("Northfield Academy", Json(r.Response)("data")(0)("name").ToString())
    End Sub

    <Fact>
    Public Sub PlaceholderFormatMayHoldColons()
        Dim template As String = Path.GetTempFileName()
        File.WriteAllText(template, "{""data"":[{""start"":""<startsAt:HH:mm>""}]}")
        Dim convert = GetType(ProAPI.baseProAPIController).GetMethod("convertToTemplate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim result As ProAPI.ValidationResult = convert.Invoke(New ProAPI.baseProAPIController(), {"{""data"":[{""startsAt"":""2024-09-09T13:45:00""}]}", template, False})
        File.Delete(template)

        Assert.Equal("13:45", JObject.Parse(result.DataOrMessage)("start").ToString())
    End Sub

    <Fact>
    Public Sub OfferingPICSPassesTheAnswerThrough()
        Dim reply = "{""data"":[{""offeringId"":11,""code"":""HSC-L3""}],""pagination"":{""page"":1}}"
        Dim r = Send("GET", "http://localhost/api/v1/Offerings/OfferingPICS/11", reply)

        Assert.Equal("/api/v1/apiOfferingPICS/data", r.Forwarded.RequestUri.AbsolutePath)
        Assert.Equal("11", ForwardedQuery(r.Forwarded)("offeringId"))
        Assert.True(JToken.DeepEquals(JObject.Parse(reply), Json(r.Response)))
    End Sub

End Class
