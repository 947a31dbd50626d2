<%@ Page Language="VB" EnableSessionState="True" %>
<%-- Test page: copies its query string into the session, as the larger program's pages fill these keys. --%>
<% For Each key As String In Request.QueryString : Session(key) = Request.QueryString(key) : Next %>
