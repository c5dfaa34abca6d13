Namespace ASP

    ''' <summary>
    ''' Application type of the precompiled site, mapped to /global.asax by global.asax.compiled.
    ''' </summary>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
