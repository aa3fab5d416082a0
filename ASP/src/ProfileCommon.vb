' The profile class that ASP.NET generates from the <profile> section of Web.config and that a
' precompiled site carries compiled.
Public Class ProfileCommon
    Inherits ProfileBase

    ''' <summary>
    ''' Read-only because the settings live inside the group: Theme is changed through the returned
    ''' ProfileGroupPreferences, not by replacing the group.
    ''' </summary>
    Public Overridable ReadOnly Property Preferences() As ProfileGroupPreferences
        Get
            Return CType(Me.GetProfileGroup("Preferences"), ProfileGroupPreferences)
        End Get
    End Property

    Public Overridable Property ShoppingCart() As TheBeerHouse.BLL.Store.ShoppingCart
        Get
            Return CType(Me.GetPropertyValue("ShoppingCart"), TheBeerHouse.BLL.Store.ShoppingCart)
        End Get
        Set(ByVal value As TheBeerHouse.BLL.Store.ShoppingCart)
            ' ProfileFlowHandler calls this again after adding an item to the cart it read, so the
            ' changed cart is stored under the same name.
            Me.SetPropertyValue("ShoppingCart", value)
        End Set
    End Property
End Class

Public Class ProfileGroupPreferences
    Inherits ProfileGroupBase

    Public Overridable Property Theme() As String
        Get
            Return CType(Me.GetPropertyValue("Theme"), String)
        End Get
        Set(ByVal value As String)
            Me.SetPropertyValue("Theme", value)
        End Set
    End Property
End Class
