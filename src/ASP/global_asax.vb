Namespace ASP
    ''' <summary>
    ''' The application class that the page's ApplicationInstance property names. The site has no
    ''' Global.asax file, so nothing here is wired to application events.
    ''' </summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
