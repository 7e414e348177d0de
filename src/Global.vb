Namespace ASP

    ' The application class that the designer file names.
    Public Class global_asax
        Inherits HttpApplication
    End Class

End Namespace
