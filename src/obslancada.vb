''' <summary>
''' Plain data record for an observation applied to a product, with its code, quantity, value and
''' situacao, which starts as "N"; each instance creates its own empty observacao object.
''' </summary>
Public Class obslancada
    Public Property idobslancada As Integer
    Public Property idtermin1 As Integer
    Public Property idmoventra As Integer
    Public Property codobs As Integer
    Public Property observacao As New observacao
    Public Property codproduto As Integer
    Public Property descricao As String = ""
    Public Property quantidade As Decimal
    Public Property valor As Decimal
    Public Property dosagemVinculadaobs
    Public Property situacao As String = "N"
    Public Property idpedidoItemBrilatra As Integer
End Class
