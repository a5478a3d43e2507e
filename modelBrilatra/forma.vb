''' <summary>
''' An order's payment form (table formapagamento): idFormaTaltatix is the point-of-sale's
''' two-digit form code ("01" cash, "03"/"05" cards), codigoCartao the card's code there.
''' </summary>
Public Class forma
    Public Property idFormaPgto As Integer
    Public Property idFormaTaltatix As String = ""
    Public Property nome As String = ""
    Public Property codigoCartao As String = ""
End Class
