Namespace ASP

    ''' <summary>
    ''' The application's class. No Global.asax registers it: under Mono the class generated for a
    ''' Global.asax takes this same name and can't inherit it.
    ''' </summary>
    Public Class global_asax
        Inherits HttpApplication
    End Class

End Namespace
