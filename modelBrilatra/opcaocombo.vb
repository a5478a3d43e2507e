''' <summary>
''' One option of a combo on the platform (table opcaocombo), with the products a customer may pick
''' for it. Saved by produto.importSincProdComb.
''' </summary>
Public Class opcaocombo
    Public Property id_estabelecimento As Integer
    Public Property idproduto As Integer
    Public Property iddepto As Integer
    Public Property nome As String = ""
    Public Property quantidademin As Integer
    Public Property quantidademax As Integer
    Public Property sequencia As Integer
    Public Property valor As Decimal
    Public Property fracionado As Boolean
    Public Property valorProd As Integer
    Public Property produtos As New List(Of produtoOpcaoCombo)
End Class
