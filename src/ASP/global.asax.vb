Namespace ASP
    ' The site's application class, under the name that the precompiler gives the one it makes from global.asax.
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class global_asax
        Inherits System.Web.HttpApplication
    End Class
End Namespace
