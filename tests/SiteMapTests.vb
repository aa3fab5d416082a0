Imports System.Globalization

Public Class SiteMapTests
    <Fact>
    Public Sub ALabelComesFromTheEmbeddedResources()
        Assert.Equal("Shopping Cart", Resources.SiteMap.ShoppingCart)
    End Sub

    <Fact>
    Public Sub AnotherCultureFallsBackToTheNeutralLabels()
        ' Culture is shared static state, so it goes back to Nothing in Finally and later tests
        ' read the default labels.
        Resources.SiteMap.Culture = New CultureInfo("fr-FR")
        Try
            Assert.Equal("Manage Articles", Resources.SiteMap.Manage_Articles)
        Finally
            Resources.SiteMap.Culture = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub EveryLabelHasAValue()
        Dim labels = GetType(Resources.SiteMap).GetProperties().Where(Function(p) p.PropertyType Is GetType(String))
        ' Only the labels are String properties, since ResourceManager and Culture have other
        ' types; adding a label means raising this count.
        Assert.Equal(34, labels.Count())
        Assert.All(labels, Sub(p) Assert.False(String.IsNullOrEmpty(CStr(p.GetValue(Nothing))), p.Name))
    End Sub
End Class
