' Stand-in for the back office's sign-in, which is not part of this site.
' Logout.aspx signs the staff member out; Logout.aspx?StaffID=N signs staff member N in.
Public Class Logout
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Request.QueryString("StaffID") Is Nothing Then
            Session.Remove("StaffID")
            Response.Write("Signed out.")
        Else
            Session("StaffID") = CInt(Request.QueryString("StaffID"))
            Response.Write("Signed in as staff " & Session("StaffID") & ".")
        End If
    End Sub
End Class
