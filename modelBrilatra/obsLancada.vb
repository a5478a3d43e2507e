''' <summary>
''' An add-on chosen for an order item (table pedidoitemadicional): the note's code, how many and
''' its price, and its name as the order was placed.
''' </summary>
Public Class obsLancada
    Public Property idPedidoItemAdicional As Integer
    Public Property codobs As Integer
    Public Property descricao As String = ""
    Public Property quant As Decimal
    Public Property valor As Decimal
End Class
