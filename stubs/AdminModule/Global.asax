<%@ Application Language="VB" ClassName="AdminModuleApplication" %>
<%-- Stands in for the application of the suite's admin module (module 101, served under /Highrise/ beside
     Contracting): on start it points the data layer at the admin database, the one login works on. --%>
<script runat="server">
    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        DataAccessLayer.DBConnectionDL.SetConnectionString = ConfigurationManager.ConnectionStrings("ApplicationServices").ToString()
    End Sub
</script>
