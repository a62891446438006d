' The application class that the page's designer file names (Global.ASP.global_asax); the site has no Global.asax.
Namespace ASP
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
