Imports System.Web.Http

''' <summary>
''' The Pro API Library Class holds all the common functionality of the Pro API
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXWebAPILibrary

    Public Shared m_Instance As FENSALIXWebAPILibrary

    Public Shared Function GetInstance() As FENSALIXWebAPILibrary
        If m_Instance Is Nothing Then
            m_Instance = New FENSALIXWebAPILibrary
        End If
        Return m_Instance
    End Function

    Public Overridable Sub InitialiseApplication_SetupAPIs()
        'Simple Web API mapping...
        'https://www.asp.net/web-api/overview/security/enabling-cross-origin-requests-in-web-api
        GlobalConfiguration.Configure(AddressOf Me.SetupHttpConfiguration)
    End Sub

    ''' <summary>
    ''' The following allows custom parameters to be passed to an API#Action as needed instead of just ID
    ''' </summary>
    ''' <param name="config">The Http Configuration of the API</param>
    Overridable Sub SetupHttpConfiguration(config As HttpConfiguration)
        'This section enables controllers to be called by only the controller name. e.g.: localhost/api/Students without any other information. e.g. /3000 is not required.

        'This section enables Cross Origin Resource Sharing. It allows api calls from ALL unknown websites. Remove in production!!!
        Dim cors = New System.Web.Http.Cors.EnableCorsAttribute(ProSuiteSettings.GetAttributeValue(Of String)(ProSuiteAttribute.CORSOrigins, "*"), "*", "*")
        config.EnableCors(cors)

        Try
            config.MapHttpAttributeRoutes()
        Catch ex As Exception
        End Try

        'This section is for custom routing specific to handing some parameters to the relevant routes.
        'without the below, you would need to do the long name on query string part manually
        'e.g. localhost/api/Students?RefNo=1000 would work. but localhost/api/Students/1000 would not.

        'By mapping the below, APIs can accept additional parameters and verbs to make the api urls more interpretable.
        'e.g.
        'APIs would be like PUT,GET->   http://host/api/v1/Organisations/{organisationId}/Users/{userId}
        'This is concept of REST. i.e.
        '1. HTTP GET /employees/1 - Returns an employee with ID 1
        '2. HTTP DELETE /employees/1 - Deletes an employee with ID 1

        config.Routes.MapHttpRoute("StudentsRoute", "api/v1/Students/{refNo}", New With {.controller = "Students", .refNo = RouteParameter.Optional})
        config.Routes.MapHttpRoute("OrganisationsRoute", "api/v1/Organisations/{organisationId}", New With {.controller = "Organisations", .organisationId = RouteParameter.Optional})
        config.Routes.MapHttpRoute("FeesRoute", "api/v1/Fees/{feeId}", New With {.controller = "Fees", .feeId = RouteParameter.Optional})
        config.Routes.MapHttpRoute("PaymentsRoute", "api/v1/Payments/{feePaymentId}", New With {.controller = "Payments", .feePaymentId = RouteParameter.Optional})
        config.Routes.MapHttpRoute("OfferingPICSRoute", "api/v1/Offerings/OfferingPICS/{offeringId}", New With {.controller = "Offerings", .offeringId = RouteParameter.Optional})
        config.Routes.MapHttpRoute("EnrolmentRequestRoute", "api/v1/EnrolmentRequests/applicantPICS/{enrolmentRequestId}", New With {.controller = "EnrolmentRequests", .enrolmentRequestId = RouteParameter.Optional})
        config.Routes.MapHttpRoute("CatchAllRoute", "{*url}", New With {.controller = "Error", .action = "Handle404"})
    End Sub


End Class
