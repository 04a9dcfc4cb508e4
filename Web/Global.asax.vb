Namespace ASP

    ''' <summary>
    ''' The site's application class (the pages' ApplicationInstance type). Global.asax inherits it;
    ''' its ClassName keeps the class Mono generates from Global.asax from taking this same name.
    ''' On start it points the data layer at the contracting database, the connection every page's
    ''' data call uses (Default.aspx sets the same one on its own loads; login.aspx, served in the
    ''' admin module's own application under /Highrise/, sets ApplicationServices there).
    ''' </summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication

        Protected Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
            DataAccessLayer.DBConnectionDL.SetConnectionString = ConfigurationManager.ConnectionStrings("HighriseContractingWebConnectionString").ToString()
        End Sub

    End Class

End Namespace
