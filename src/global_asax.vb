' The application class that the page's designer file names; the site has no Global.asax markup.
Namespace ASP
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
