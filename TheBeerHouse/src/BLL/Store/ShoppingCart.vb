Namespace BLL.Store
    ''' <Summary>
    ''' The visitor's shopping cart, kept in the profile.
    ''' </Summary>
    <Serializable()> _
    Public Class ShoppingCart
        Private _items As New List(Of Object)

        Public ReadOnly Property Items() As List(Of Object)
            Get
                Return _items
            End Get
        End Property
    End Class
End Namespace
