''' <summary>
''' The site's application class: every page and the web service read the connection string
''' from Application("strConnect").
''' </summary>
Public Class [Global]
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        Application("strConnect") = System.Configuration.ConfigurationManager.AppSettings("strConnect")
    End Sub
End Class
