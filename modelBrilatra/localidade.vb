''' <summary>
''' The address an order goes to, as the customer gave it with the order.
''' </summary>
Public Class localidade
    Public Property endereco As String = ""
    Public Property numero As String = ""
    Public Property complemento As String = ""
    Public Property bairro As String = ""
    Public Property referencia As String = ""
    Public Property telefoneContato As String = ""
End Class
