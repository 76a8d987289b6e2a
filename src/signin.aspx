<%@ Page Language="VB" %>
<%-- Stand-in for the larger program's sign-in, which sets the session that the pages read.
     signin.aspx?UserID=... signs in that user of the Users table; an unknown UserID signs nobody in. --%>
<script runat="server">
    Sub Page_Load()
        For Each drUser As Object In Passwordstate.Database.Query("SELECT UserID, FirstName, Surname FROM Users WHERE UserID = @p0", Request.QueryString("UserID")).Rows
            Session("UserID") = drUser("UserID")
            Session("FirstName") = drUser("FirstName")
            Session("Surname") = drUser("Surname")
        Next
        Response.Write(Session("UserID"))
    End Sub
</script>
