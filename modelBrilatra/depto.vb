''' <summary>
''' A department of a store on the platform (table depto), keyed by the store and the
''' point-of-sale's CODIGO. SITUACAO "ATIVO" marks the departments the store exports.
''' </summary>
Public Class depto
    Public Property ID_ESTABELECIMENTO As Integer
    Public Property CODIGO As Integer
    Public Property NOME As String = ""
    Public Property SITUACAO As String = ""
    Public Property COMPLETA1UND As String = ""
    Public Property DEPTOWEB As String = ""
    Public Property deptosVinculados As String = ""

    ''' <summary>
    ''' The store's departments by name. Each filter given ("" or Nothing for none) must match:
    ''' nome appears in NOME; deptoweb, situacao and completa1und equal their fields.
    ''' </summary>
    Public Function selecionar(id_estabelecimento As Integer, nome As String, deptoweb As String, situacao As String, completa1und As String) As List(Of depto)
        ' The SQL grows one condition per filter that was given. Every value goes through a
        ' parameter.
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim dr As MySqlConnector.MySqlDataReader
        Dim lista As New List(Of depto)

        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "select id_estabelecimento, codigo, nome, situacao, completa1und, deptoweb, deptosvinculados from depto where id_estabelecimento = @id_estabelecimento "
            cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
            ' String.IsNullOrEmpty skips both "" and Nothing, while a filter of only spaces is
            ' applied. For example, nome "piz" becomes "%piz%" and matches "Pizzas".
            If Not String.IsNullOrEmpty(nome) Then
                cmd.CommandText &= " and nome like @nome "
                cmd.Parameters.AddWithValue("@nome", "%" & nome & "%")
            End If
            If Not String.IsNullOrEmpty(deptoweb) Then
                cmd.CommandText &= " and deptoweb = @deptoweb "
                cmd.Parameters.AddWithValue("@deptoweb", deptoweb)
            End If
            If Not String.IsNullOrEmpty(situacao) Then
                cmd.CommandText &= " and situacao = @situacao "
                cmd.Parameters.AddWithValue("@situacao", situacao)
            End If
            If Not String.IsNullOrEmpty(completa1und) Then
                cmd.CommandText &= " and completa1und = @completa1und "
                cmd.Parameters.AddWithValue("@completa1und", completa1und)
            End If
            ' Each fragment carries its own surrounding spaces, so appended clauses never run
            ' together.
            cmd.CommandText &= " order by nome "

            dr = cmd.ExecuteReader
            Do While dr.Read()
                Dim item As New depto
                item.ID_ESTABELECIMENTO = CInt(dr("id_estabelecimento"))
                item.CODIGO = CInt(dr("codigo"))
                item.NOME = dr("nome").ToString
                item.SITUACAO = dr("situacao").ToString
                item.COMPLETA1UND = dr("completa1und").ToString
                item.DEPTOWEB = dr("deptoweb").ToString
                item.deptosVinculados = dr("deptosvinculados").ToString
                lista.Add(item)
            Loop
            Return lista
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar departamentos. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Saves each department of the list under the store; the store's other departments become
    ''' "INATIVO", so its active ones are those sent.
    ''' </summary>
    Public Function importSincdeptos(lista As List(Of depto), id_estabelecimento As Integer) As Boolean
        ' All statements share this one connection and transaction. A failure anywhere therefore
        ' undoes the whole sync.
        Dim con As New MySqlConnector.MySqlConnection(conexao.cnmySQL)
        Dim trans As MySqlConnector.MySqlTransaction = Nothing

        Try
            con.Open()
            trans = con.BeginTransaction()

            ' The inactivation must come before the upserts. Reversed, it would also mark the
            ' just-sent departments "INATIVO".
            Dim cmd As New MySqlConnector.MySqlCommand("update depto set situacao = 'INATIVO' where id_estabelecimento = @id_estabelecimento ", con, trans)
            cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
            cmd.ExecuteNonQuery()

            ' An empty list leaves every department of the store "INATIVO" once committed. Each
            ' sent item takes its own SITUACAO, so only items sent as "ATIVO" stay active.
            For Each d In lista
                cmd = New MySqlConnector.MySqlCommand("insert into depto (id_estabelecimento, codigo, nome, situacao, completa1und, deptoweb, deptosvinculados) " &
                                                      "values (@id_estabelecimento, @codigo, @nome, @situacao, @completa1und, @deptoweb, @deptosvinculados) " &
                                                      "on duplicate key update nome = values(nome), situacao = values(situacao), completa1und = values(completa1und), " &
                                                      "deptoweb = values(deptoweb), deptosvinculados = values(deptosvinculados) ", con, trans)
                ' The store comes from the argument, so each item's ID_ESTABELECIMENTO is ignored.
                cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
                cmd.Parameters.AddWithValue("@codigo", d.CODIGO)
                cmd.Parameters.AddWithValue("@nome", d.NOME)
                cmd.Parameters.AddWithValue("@situacao", d.SITUACAO)
                cmd.Parameters.AddWithValue("@completa1und", d.COMPLETA1UND)
                cmd.Parameters.AddWithValue("@deptoweb", d.DEPTOWEB)
                cmd.Parameters.AddWithValue("@deptosvinculados", d.deptosVinculados)
                cmd.ExecuteNonQuery()
            Next

            ' Nothing becomes visible until this commit, including the inactivation.
            trans.Commit()
            Return True
        Catch ex As Exception
            ' trans is Nothing only if opening the connection or starting the transaction failed.
            ' In that case there is nothing to roll back.
            If trans IsNot Nothing Then trans.Rollback()
            Throw New Exception("Erro ao importar/sincronizar departamentos. Detalhes: " & ex.Message)
        Finally
            con.Close()
        End Try
    End Function
End Class
