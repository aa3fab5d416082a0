Imports System.Web.Profile
Imports System.Web.Security
Imports TheBeerHouse.BLL.Store

' Stands in for the site's pages that set a theme, fill the cart and sign a member in:
' ?theme=T sets the theme, ?item=I puts I in the cart, ?signin=NAME signs NAME in. It answers
' "application class|theme|cart count" of the current profile.
Public Class ProfileFlowHandler
    Implements IHttpHandler

    Public ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
        Get
            Return False
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim profile As ProfileBase = context.Profile
        Dim cart As ShoppingCart = CType(profile.GetPropertyValue("ShoppingCart"), ShoppingCart)
        If context.Request("theme") IsNot Nothing Then profile.GetProfileGroup("Preferences").SetPropertyValue("Theme", context.Request("theme"))
        If context.Request("item") IsNot Nothing Then
            cart.Items.Add(context.Request("item"))
            profile.SetPropertyValue("ShoppingCart", cart)
        End If
        If context.Request("signin") IsNot Nothing Then FormsAuthentication.SetAuthCookie(context.Request("signin"), False)
        context.Response.Write(context.ApplicationInstance.GetType().FullName & "|" & CStr(profile.GetProfileGroup("Preferences").GetPropertyValue("Theme")) & "|" & cart.Items.Count)
    End Sub
End Class
