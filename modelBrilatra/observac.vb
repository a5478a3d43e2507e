''' <summary>
''' A note (add-on) of a store on the platform (table observac), keyed by the store and the
''' point-of-sale's CODIGO, with the departments (observacdepto) and products (observacproduto) it
''' applies to. Grupo marks a group of notes; CodGrupo is the group a note belongs to (0 none).
''' </summary>
Public Class observac
    Public Property ID_ESTABELECIMENTO As Integer
    Public Property CODIGO As Integer
    Public Property DESCRICAO As String = ""
    Public Property VALOR As Decimal
    Public Property ProdutoEstoque As Integer
    Public Property QtdeVinculoAoProduto As Decimal
    Public Property Grupo As Boolean
    Public Property CodGrupo As Integer
    ''' <summary>
    ''' ListaDepto and ListaProd are never filled by selecionar; only importSincObs reads them, and
    ''' there Nothing means the note is left with no links of that kind.
    ''' </summary>
    Public Property ListaDepto As List(Of depto)
    Public Property ListaProd As List(Of produto)

    ''' <summary>
    ''' The store's notes by code. Each filter given (0, "" or Nothing for none) must match: the
    ''' note's codigo; a link to product codProduto; descricao appearing in DESCRICAO; grupo "S"
    ''' for groups only, "N" for the other notes.
    ''' </summary>
    Public Function selecionar(id_estabelecimento As Integer, codigo As Integer, codProduto As Integer, descricao As String, grupo As String) As List(Of observac)
        ' The command is created before the Try so that the Finally can close its connection
        ' whichever step fails.
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim dr As MySqlConnector.MySqlDataReader
        Dim lista As New List(Of observac)

        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            ' The alias a is needed by the exists subquery that the product filter may append.
            ' Every filter below is added with a leading space, after the trailing space of this
            ' text.
            cmd.CommandText = "select id_estabelecimento, codigo, descricao, valor, produtoestoque, qtdevinculoaoproduto, grupo, codgrupo from observac a where id_estabelecimento = @id_estabelecimento "
            cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
            ' 0 means "no code filter", so a note with code 0 cannot be picked out alone by this
            ' parameter.
            If codigo <> 0 Then
                cmd.CommandText &= " and codigo = @codigo "
                cmd.Parameters.AddWithValue("@codigo", codigo)
            End If
            If codProduto <> 0 Then
                ' exists only tests for a link and joins nothing, so a note matching the product
                ' is still returned once.
                cmd.CommandText &= " and exists (select 1 from observacproduto b where b.id_estabelecimento = a.id_estabelecimento and b.codobs = a.codigo and b.codproduto = @codproduto) "
                cmd.Parameters.AddWithValue("@codproduto", codProduto)
            End If
            If Not String.IsNullOrEmpty(descricao) Then
                cmd.CommandText &= " and descricao like @descricao "
                ' The text is wrapped in % on both sides, so it matches anywhere in DESCRICAO:
                ' "BAC" matches "XBACON" and "BACON".
                cmd.Parameters.AddWithValue("@descricao", "%" & descricao & "%")
            End If
            If Not String.IsNullOrEmpty(grupo) Then
                cmd.CommandText &= " and grupo = @grupo "
                ' Only "S" maps to 1; any other non-empty value maps to 0, so "X" behaves exactly
                ' like "N".
                cmd.Parameters.AddWithValue("@grupo", If(grupo = "S", 1, 0))
            End If
            cmd.CommandText &= " order by codigo "

            ' The reader is read to its end here; closing the connection in the Finally ends it.
            dr = cmd.ExecuteReader
            Do While dr.Read()
                Dim item As New observac
                item.ID_ESTABELECIMENTO = CInt(dr("id_estabelecimento"))
                item.CODIGO = CInt(dr("codigo"))
                item.DESCRICAO = dr("descricao").ToString
                item.VALOR = CDec(dr("valor"))
                item.ProdutoEstoque = CInt(dr("produtoestoque"))
                item.QtdeVinculoAoProduto = CDec(dr("qtdevinculoaoproduto"))
                ' grupo is stored as a number, and only 1 reads as True; 0 or any other value
                ' reads as False.
                item.Grupo = CInt(dr("grupo")) = 1
                item.CodGrupo = CInt(dr("codgrupo"))
                lista.Add(item)
            Loop
            Return lista
        Catch ex As Exception
            ' Only the inner message is kept, so callers receive a plain Exception whatever
            ' failed.
            Throw New Exception("Erro ao selecionar observações. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Saves each note of the list under the store, its department and product links replaced by
    ''' those in ListaDepto and ListaProd (none when Nothing).
    ''' </summary>
    Public Function importSincObs(id_estabelecimento As Integer, lista As List(Of observac)) As Boolean
        Dim con As New MySqlConnector.MySqlConnection(conexao.cnmySQL)
        Dim trans As MySqlConnector.MySqlTransaction = Nothing

        Try
            con.Open()
            ' One transaction covers the whole list, so a failure on any note undoes every note
            ' saved before it.
            trans = con.BeginTransaction()

            For Each o In lista
                ' The upsert creates or updates the note. The two deletes then drop all its
                ' department and product links, so the inserts below replace them instead of
                ' adding to them; saving the same list twice leaves the same links. All three
                ' statements share this command's parameters.
                Dim cmd As New MySqlConnector.MySqlCommand("insert into observac (id_estabelecimento, codigo, descricao, valor, produtoestoque, qtdevinculoaoproduto, grupo, codgrupo) " &
                                                           "values (@id_estabelecimento, @codigo, @descricao, @valor, @produtoestoque, @qtdevinculoaoproduto, @grupo, @codgrupo) " &
                                                           "on duplicate key update descricao = values(descricao), valor = values(valor), produtoestoque = values(produtoestoque), " &
                                                           "qtdevinculoaoproduto = values(qtdevinculoaoproduto), grupo = values(grupo), codgrupo = values(codgrupo); " &
                                                           "delete from observacdepto where id_estabelecimento = @id_estabelecimento and codobs = @codigo; " &
                                                           "delete from observacproduto where id_estabelecimento = @id_estabelecimento and codobs = @codigo ", con, trans)
                cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
                ' @codigo serves as the note's key in the insert and as codobs in both deletes.
                cmd.Parameters.AddWithValue("@codigo", o.CODIGO)
                cmd.Parameters.AddWithValue("@descricao", o.DESCRICAO)
                cmd.Parameters.AddWithValue("@valor", o.VALOR)
                cmd.Parameters.AddWithValue("@produtoestoque", o.ProdutoEstoque)
                cmd.Parameters.AddWithValue("@qtdevinculoaoproduto", o.QtdeVinculoAoProduto)
                cmd.Parameters.AddWithValue("@grupo", If(o.Grupo, 1, 0))
                cmd.Parameters.AddWithValue("@codgrupo", o.CodGrupo)
                cmd.ExecuteNonQuery()

                ' Even when ListaDepto is Nothing, the delete above has already run, so the note
                ' ends with no department links.
                If o.ListaDepto IsNot Nothing Then
                    For Each d In o.ListaDepto
                        cmd = New MySqlConnector.MySqlCommand("insert into observacdepto (id_estabelecimento, codobs, coddepto) values (@id_estabelecimento, @codobs, @coddepto) ", con, trans)
                        cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
                        cmd.Parameters.AddWithValue("@codobs", o.CODIGO)
                        cmd.Parameters.AddWithValue("@coddepto", d.CODIGO)
                        cmd.ExecuteNonQuery()
                    Next
                End If
                If o.ListaProd IsNot Nothing Then
                    For Each p In o.ListaProd
                        cmd = New MySqlConnector.MySqlCommand("insert into observacproduto (id_estabelecimento, codobs, codproduto) values (@id_estabelecimento, @codobs, @codproduto) ", con, trans)
                        cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
                        cmd.Parameters.AddWithValue("@codobs", o.CODIGO)
                        cmd.Parameters.AddWithValue("@codproduto", p.CODIGO)
                        cmd.ExecuteNonQuery()
                    Next
                End If
            Next

            ' Committing happens only after every note and link is written. Any failure throws
            ' instead of returning False.
            trans.Commit()
            Return True
        Catch ex As Exception
            ' trans is still Nothing when Open or BeginTransaction failed, so there is nothing to
            ' roll back.
            If trans IsNot Nothing Then trans.Rollback()
            Throw New Exception("Erro ao importar/sincronizar observações. Detalhes: " & ex.Message)
        Finally
            con.Close()
        End Try
    End Function
End Class
