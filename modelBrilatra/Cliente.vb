''' <summary>
''' A platform customer (table cliente); idclientetaltatix is the point-of-sale customer it is
''' linked to in one store (table clienteestabelecimento).
''' </summary>
Public Class Cliente
    Public Property idcliente As Integer
    Public Property nome As String = ""
    Public Property email As String = ""
    Public Property tel As String = ""
    Public Property cel As String = ""
    Public Property cpf As String = ""
    Public Property cep As String = ""
    Public Property ender As String = ""
    Public Property numero As String = ""
    Public Property complemento As String = ""
    Public Property bairro As String = ""
    Public Property cidade As String = ""
    Public Property referencia As String = ""
    Public Property idclientetaltatix As Integer

    ''' <summary>
    ''' Sets idclientetaltatix to the point-of-sale customer this customer is in that store, 0 when
    ''' the store has none yet, and returns it.
    ''' </summary>
    Public Function retornaCodClienteEstabTaltatix(id_estabelecimento As Integer) As Integer
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "select idclientetaltatix from clienteestabelecimento where idcliente=@idcliente and id_estabelecimento=@id_estabelecimento"
            cmd.Parameters.AddWithValue("@idcliente", Me.idcliente)
            cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
            Dim cod = cmd.ExecuteScalar()
            Me.idclientetaltatix = IIf(IsNothing(cod) OrElse IsDBNull(cod), 0, cod)
            Return Me.idclientetaltatix
        Catch ex As Exception
            Throw New Exception("Erro ao consultar cliente taltatix. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Saves codigo as this customer's point-of-sale customer in the store, replacing an earlier link.
    ''' </summary>
    Public Function vincularClienteTaltatix(codigo As Integer, estabelecimento As Estabelecimento) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "insert into clienteestabelecimento (idcliente, id_estabelecimento, idclientetaltatix) values (@idcliente, @id_estabelecimento, @codigo) on duplicate key update idclientetaltatix=@codigo"
            cmd.Parameters.AddWithValue("@idcliente", Me.idcliente)
            cmd.Parameters.AddWithValue("@id_estabelecimento", estabelecimento.id_estabelecimento)
            cmd.Parameters.AddWithValue("@codigo", codigo)
            cmd.ExecuteNonQuery()
            Me.idclientetaltatix = codigo
            Return True
        Catch ex As Exception
            Throw New Exception("Erro ao vincular cliente taltatix. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function
End Class
