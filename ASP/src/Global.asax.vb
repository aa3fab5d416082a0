Imports System.Web
Imports System.Web.Security
Imports System.Web.Profile

Namespace ASP
Public Class global_asax
    Inherits HttpApplication

    ' Fires when the application is started.
    Sub Application_Start(ByVal sender As [Object], ByVal e As EventArgs)
    End Sub

    ' Fires when the application is stopped.
    Sub Application_End(ByVal sender As [Object], ByVal e As EventArgs)
    End Sub

    ' Fires when an error occurs.
    Sub Application_Error(ByVal sender As [Object], ByVal e As EventArgs)
    End Sub

    ' Fires when the session is started.
    Sub Session_Start(ByVal sender As [Object], ByVal e As EventArgs)
    End Sub

    ' Fires when the session ends.
    Sub Session_End(ByVal sender As [Object], ByVal e As EventArgs)
    End Sub

    ' Fires when the profile migrates from anonymous to ascribed.
    Sub Profile_MigrateAnonymous(ByVal sender As System.Object, ByVal e As ProfileMigrateEventArgs)
        ' Attempt to get the anonymous profile
        Dim anonProfile As ProfileBase = ProfileBase.Create(e.AnonymousID)
        ' A blank or missing anonymous theme leaves the member's own theme as it is.
        If Not String.IsNullOrEmpty(CStr(anonProfile.GetProfileGroup("Preferences").GetPropertyValue("Theme"))) Then
            ' If the Theme is set, migrate it into the new profile
            Profile.Preferences.Theme = CStr(anonProfile.GetProfileGroup("Preferences").GetPropertyValue("Theme"))
        End If
        ' An empty anonymous cart never replaces the member's existing cart.
        If anonProfile.GetPropertyValue("ShoppingCart").Items.Count > 0 Then
            ' If the ShoppingCart is not empty, migrate it into the new profile
            Profile.ShoppingCart = CType(anonProfile.GetPropertyValue("ShoppingCart"), TheBeerHouse.BLL.Store.ShoppingCart)
        End If
        ' Delete the anonymous personalization data and identifier
        ProfileManager.DeleteProfile(e.AnonymousID)
        ' The migrate event fires on each signed-in request while the anonymous cookie remains, so
        ' clearing it stops later requests from copying stale anonymous data again.
        AnonymousIdentificationModule.ClearAnonymousIdentifier()
    End Sub

    Protected ReadOnly Property Profile() As ProfileCommon
        Get
            ' Here this is the signed-in member's profile, the migration target.
            Return CType(Context.Profile, ProfileCommon)
        End Get
    End Property

End Class
End Namespace
