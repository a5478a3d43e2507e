''' <summary>
''' A table reservation made on the platform (table reservamesa). Status "X" marks a late
''' reservation, which frmPrincipal turns to "P" before showing the list.
''' </summary>
Public Class ReservaMesa
    Public Property Codigo As Integer = 0
    Public Property Status As String = ""
    Public Property NomeCliente As String = ""
    Public Property Telefone As String = ""
    ''' <summary>
    ''' Read directly from the reader in ListaReservaGerenciador, so a NULL dataReserva raises a
    ''' cast error.
    ''' </summary>
    Public Property DataReserva As DateTime
    Public Property QtdPessoas As Integer = 0

    ''' <summary>
    ''' The store's reservations by date and time.
    ''' </summary>
    Public Function ListaReservaGerenciador(id_estabelecimento As Integer) As List(Of ReservaMesa)
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim lista As New List(Of ReservaMesa)
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            ' Returns every reservation of the store, past ones and every status included. Any
            ' filtering by date or status is left to the caller.
            cmd.CommandText = "select codigo, status, nomeCliente, telefone, dataReserva, qtdPessoas from reservamesa where id_estabelecimento=@id_estabelecimento order by dataReserva"
            cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
            Using dr = cmd.ExecuteReader
                While dr.Read
                    lista.Add(New ReservaMesa With {
                        .Codigo = dr("codigo"),
                        .Status = dr("status").ToString,
                        .NomeCliente = dr("nomeCliente").ToString,
                        .Telefone = dr("telefone").ToString,
                        .DataReserva = dr("dataReserva"),
                        .QtdPessoas = dr("qtdPessoas")})
                End While
            End Using
            Return lista
        Catch ex As Exception
            Throw New Exception("Erro ao listar reservas. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Matches on codigo alone, with no store condition, and writes status exactly as given.
    ''' Returns False when no reservation has that codigo.
    ''' </summary>
    Public Function AlterarStatusReserva(codigo As Integer, status As String) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "update reservamesa set status=@status where codigo=@codigo"
            cmd.Parameters.AddWithValue("@status", status)
            cmd.Parameters.AddWithValue("@codigo", codigo)
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao alterar status da reserva. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function
End Class
