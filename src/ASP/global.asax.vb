Namespace ASP
    'The application class of the precompiled site (global.asax)
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
