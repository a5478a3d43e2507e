''' <summary>
''' A product a customer may pick for a combo option (table produtoopcaocombo).
''' </summary>
Public Class produtoOpcaoCombo
    Public Property produto As New produto
End Class
