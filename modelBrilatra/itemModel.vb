''' <summary>
''' One item of an order (table pedidoitem). A combo's chosen products are its sub-items (itens),
''' rows whose idPedidoItemPai is this item's id.
''' </summary>
Public Class itemModel
    Public Property idPedidoItem As Integer
    Public Property codpedido As Integer
    Public Property idPedidoItemPai As Integer
    ''' <summary>The product code the point-of-sale knows.</summary>
    Public Property codigo As Integer
    Public Property produto As New produto
    Public Property qtd As Decimal
    Public Property valor As Decimal
    Public Property total As Decimal
    Public Property obs As String = ""
    Public Property valorObs As Decimal
    ''' <summary>Items with the same vinculo above 0 belong together (one grouping letter).</summary>
    Public Property vinculo As Integer
    Public Property itens As New List(Of itemModel)
    Public Property adicionais As New List(Of obsLancada)

    ''' <summary>
    ''' The add-ons' names joined with "/", as the ticket splits them: "BACON/CHEDDAR".
    ''' </summary>
    Public ReadOnly Property strAdicionais As String
        Get
            If IsNothing(adicionais) Then Return ""
            Return String.Join("/", adicionais.Select(Function(a) a.descricao))
        End Get
    End Property
End Class
