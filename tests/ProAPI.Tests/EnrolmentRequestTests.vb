''' <summary>
''' GET and POST EnrolmentRequests/applicantPICS through the real forwarding code; the POST's answer through
''' Helper.HandleEndpointResponse.
''' </summary>
Public Class EnrolmentRequestTests

    Private Const Url As String = "http://localhost/api/v1/EnrolmentRequests/applicantPICS"

    <Fact>
    Public Sub GetForwardsToTheSamePathAndPassesTheAnswer()
        Dim r = Send("GET", Url & "/5", "{""enrolmentRequestId"":5,""surname"":""Hale""}")

        Assert.Equal("/api/v1/EnrolmentRequests/applicantPICS/5", r.Forwarded.RequestUri.AbsolutePath)
        Assert.Equal("Hale", Json(r.Response)("surname").ToString())
    End Sub

    <Fact>
    Public Sub GetKeepsTheProductsErrorStatus()
        Dim r = Send("GET", Url & "/77", "{""message"":""no such request""}", HttpStatusCode.NotFound)

        Assert.Equal(HttpStatusCode.NotFound, r.Response.StatusCode)
    End Sub

    <Fact>
    Public Sub PostSuccessGivesRecordIdAndWarnings()
        Dim r = Send("POST", Url, "{""status"":""success"",""recordId"":7,""warnings"":[{""Columns"":""email"",""Message"":""No email.""}]}",
                     body:="{""offeringId"":10,""firstName"":""Gus"",""surname"":""Hale""}")

        Assert.Equal(HttpMethod.Post, r.Forwarded.Method)
        Assert.Contains("""surname"":""Hale""", r.Forwarded.Content.ReadAsStringAsync().Result)
        Dim body = Json(r.Response)
        Assert.Equal({"success", "7", "email"}, {body("status").ToString(), body("recordId").ToString(), body("warnings")(0)("fields").ToString()})
    End Sub

    <Fact>
    Public Sub PostFailureBecomes400WithFieldIssues()
        Dim r = Send("POST", Url, "{""status"":""failed"",""warnings"":[{""Columns"":""surname"",""Message"":""surname is required.""}]}", body:="{}")

        Assert.Equal(HttpStatusCode.BadRequest, r.Response.StatusCode)
        Dim body = Json(r.Response)
        Assert.Contains("HELPER111", body("detail").ToString())
        Assert.Equal("surname", body("issues")(0)("fieldName").ToString())
    End Sub

    <Fact>
    Public Sub PostFailureWithExceptionTakesItsErrorCode()
        Dim r = Send("POST", Url, "{""status"":""failed"",""errorCode"":404,""exception"":{""type"":""KeyNotFoundException"",""message"":""Offering 99 does not exist.""}}", body:="{}")

        Assert.Equal(HttpStatusCode.NotFound, r.Response.StatusCode)
        Assert.Contains("Offering 99 does not exist. (HELPER107)", Json(r.Response)("detail").ToString())
    End Sub

End Class
