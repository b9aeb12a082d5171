<%@ WebService Language="VB" Class="CALNENIX.WebserviceAuthentication" %>
