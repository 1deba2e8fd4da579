<%@ Application Inherits="ProAPI.WebApiApplication" %>
