' Stand-in for what ASP.NET's own host does and Mono's does not, so that the profile migration of
' Global.asax runs under Mono (registered in Web.config):
' - Mono creates the profile classes by name from the App_Code assembly it generates at start; this
'   points it at the assembly that holds the site's own ProfileCommon instead.
' - Mono raises MigrateAnonymous only for an anonymous cookie that carries an Expires date, which a
'   browser never sends; this gives the cookie of a signed-in request one, a cookie timeout from now.
Imports System.Reflection
Imports System.Web.Configuration

Public Class MonoProfileModule
    Implements IHttpModule

    Public Sub Init(ByVal app As HttpApplication) Implements IHttpModule.Init
        GetType(HttpApplication).Assembly.GetType("System.Web.Compilation.AppCodeCompiler") _
            .GetField("DefaultAppCodeAssemblyName", BindingFlags.Static Or BindingFlags.NonPublic) _
            .SetValue(Nothing, GetType(ProfileCommon).Assembly.GetName().Name)
        AddHandler app.PostAuthenticateRequest, AddressOf OnPostAuthenticateRequest
    End Sub

    Private Sub OnPostAuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)
        Dim request As HttpRequest = CType(sender, HttpApplication).Request
        Dim section = CType(WebConfigurationManager.GetSection("system.web/anonymousIdentification"), AnonymousIdentificationSection)
        Dim cookie As HttpCookie = request.Cookies(section.CookieName)
        If request.IsAuthenticated AndAlso cookie IsNot Nothing AndAlso cookie.Expires = DateTime.MinValue Then
            cookie.Expires = DateTime.Now.Add(section.CookieTimeout)
        End If
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub
End Class
