<%-- Stand-in for the back office's sign-in (see Logout.aspx.vb). --%>
<%@ Page AutoEventWireup="false" Inherits="Logout" %>
