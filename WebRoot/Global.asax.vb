''' <summary>
''' The site's application class: at start it finds the fax server installation and its current
''' server.
''' </summary>
Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        Global_Settings.getApplicationPath()
        Global_Settings._GetActiveServer()
    End Sub
End Class

Namespace ASP
    ''' <summary>
    ''' The application type that the pages' designer files name.
    ''' </summary>
    Public Class global_asax
        Inherits Global.Global_asax
    End Class
End Namespace
