Imports System.Web

Namespace ASP

    ''' <summary>
    ''' The site's application class. bin/global.asax.compiled registers it, so the host creates it.
    ''' </summary>
    Public Class global_asax
        Inherits HttpApplication
    End Class

End Namespace
