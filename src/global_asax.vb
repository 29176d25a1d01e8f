Namespace ASP
    ''' <summary>
    ''' The site's application class, the type that the pages' ApplicationInstance property casts to.
    ''' </summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
