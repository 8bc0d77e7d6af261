''' <summary>
''' Owner of Order.resx, the resource text the example prints.
''' </summary>
Public Class Order
End Class
