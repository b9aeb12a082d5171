<%@ Application Inherits="CALNENIX.Web.WebApplication" %>
