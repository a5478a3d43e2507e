''' <summary>
''' A store's rejection reason (table motivo), kept by frmMotivo and offered when an order is
''' rejected.
''' </summary>
Public Class Motivo
    ''' <summary>
    ''' The store every query is scoped to. Its id_estabelecimento is read at each call, not copied
    ''' here. A Nothing store makes each method fail with the wrapped exception.
    ''' </summary>
    Private _estabelecimento As Estabelecimento
    Public Property idMotivo As Integer = 0
    Public Property descricao As String = ""

    Public Sub New(estabelecimento As Estabelecimento)
        _estabelecimento = estabelecimento
    End Sub

    ''' <summary>
    ''' The store's reasons in description order.
    ''' </summary>
    Public Function selecionar() As List(Of Motivo)
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim lista As New List(Of Motivo)
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "select idMotivo, descricao from motivo where id_estabelecimento=@id_estabelecimento order by descricao"
            cmd.Parameters.AddWithValue("@id_estabelecimento", _estabelecimento.id_estabelecimento)
            Using dr = cmd.ExecuteReader
                While dr.Read
                    ' Every listed reason shares the same Estabelecimento reference. atualiar and
                    ' excluir called on them therefore stay within that store.
                    lista.Add(New Motivo(_estabelecimento) With {.idMotivo = dr("idMotivo"), .descricao = dr("descricao").ToString})
                End While
            End Using
            Return lista
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar motivos. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts the reason and sets idMotivo to the new row's id.
    ''' </summary>
    Public Function inserir() As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "insert into motivo (id_estabelecimento, descricao) values (@id_estabelecimento, @descricao)"
            cmd.Parameters.AddWithValue("@id_estabelecimento", _estabelecimento.id_estabelecimento)
            cmd.Parameters.AddWithValue("@descricao", Me.descricao)
            If cmd.ExecuteNonQuery > 0 Then
                ' Stores the new key, so atualiar and excluir can be called on this same object
                ' afterwards.
                Me.idMotivo = cmd.LastInsertedId
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw New Exception("Erro ao inserir motivo. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Changes only descricao. The store condition means an idMotivo belonging to another store
    ''' updates nothing and returns False.
    ''' </summary>
    Public Function atualiar() As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "update motivo set descricao=@descricao where idMotivo=@idMotivo and id_estabelecimento=@id_estabelecimento"
            cmd.Parameters.AddWithValue("@descricao", Me.descricao)
            cmd.Parameters.AddWithValue("@idMotivo", Me.idMotivo)
            cmd.Parameters.AddWithValue("@id_estabelecimento", _estabelecimento.id_estabelecimento)
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao atualizar motivo. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes by this object's own idMotivo, unlike HorarioFuncionamento.excluir, which takes the
    ''' id as an argument. Returns False when the reason is missing or belongs to another store.
    ''' </summary>
    Public Function excluir() As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "delete from motivo where idMotivo=@idMotivo and id_estabelecimento=@id_estabelecimento"
            cmd.Parameters.AddWithValue("@idMotivo", Me.idMotivo)
            cmd.Parameters.AddWithValue("@id_estabelecimento", _estabelecimento.id_estabelecimento)
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao excluir motivo. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function
End Class
