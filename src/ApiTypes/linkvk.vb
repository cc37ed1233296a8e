' Link attachment data: a link may carry a photo and a product, whose price combines a numeric
' amount, a currency and display text.
Namespace ApiTypes
Public Class linkvk
    Public Property description As String
    Public Property photo As photo
    Public Property preview_page As String
    Public Property title As String
    Public Property url As String
    Public Property caption As String
    Public Property is_external As Boolean
    Public Property product As link_product
End Class
Public Class link_product
    Public Property price As price
End Class
Public Class price
    Public Property amount As Integer
    Public Property currency As currency
    Public Property text As String

End Class
End Namespace
