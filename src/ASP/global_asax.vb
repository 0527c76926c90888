Namespace ASP
    ''' <summary>The site's application class; bin/App_global.asax.compiled has the host make the application from it.</summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
