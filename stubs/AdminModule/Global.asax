<%@ Application Language="VB" ClassName="AdminModuleApplication" %>
<%-- Stands in for the application of the suite's admin module (module 101, served under /Highrise/ beside
     Contracting): on start it points the data layer at the admin database, the one login works on; it takes the
     change-password hand-overs, /Highrise/<token> (login's lnkchangePassword and lnkNo) and
     /Highrise/Login.aspx?<token> (MainMaster's lnkChangePwd), to ChangePassword.aspx. A token is URLMessage's
     text: no "." and no "=". --%>
<script runat="server">
    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        DataAccessLayer.DBConnectionDL.SetConnectionString = ConfigurationManager.ConnectionStrings("ApplicationServices").ToString()
    End Sub

    Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)
        Dim name = VirtualPathUtility.GetFileName(Request.Path), query = Request.Url.Query.TrimStart("?"c)
        If name <> "" AndAlso Not name.Contains(".") AndAlso Not IO.Directory.Exists(Request.PhysicalPath) Then
            Context.RewritePath("~/ChangePassword.aspx", "", name)
        ElseIf name.Equals("Login.aspx", StringComparison.OrdinalIgnoreCase) AndAlso query <> "" AndAlso Not query.Contains("=") Then
            Context.RewritePath("~/ChangePassword.aspx", "", query)
        End If
    End Sub
</script>
