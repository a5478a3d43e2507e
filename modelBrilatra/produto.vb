''' <summary>
''' A product of a store on the platform (table produto), keyed by the store and CODIGO, the code
''' the store's point-of-sale knows it by. Combos are products with combo = 1 and their options in
''' opcoescombo. A product taken out of the store's list is kept with ativo = 0, so orders that name
''' it still find it.
''' </summary>
Public Class produto
    ''' <summary>
    ''' With CODIGO it is the pair selecionarProdID filters on; both import methods overwrite it on
    ''' every entry with their own id_estabelecimento argument before saving.
    ''' </summary>
    Public Property ID_ESTABELECIMENTO As Integer
    Public Property CODIGO As Integer
    ''' <summary>
    ''' Written only when the row is first inserted: salvar's on duplicate key update list leaves
    ''' codigo_pdv out, so a later import keeps the value already stored.
    ''' </summary>
    Public Property CODIGO_PDV As Integer
    ''' <summary>
    ''' Strings start as "" so salvar binds an empty string rather than Nothing unless a caller sets
    ''' one.
    ''' </summary>
    Public Property NOME As String = ""
    Public Property TIPO As String = ""
    Public Property DEPART As Integer
    Public Property MAIOR As String = ""
    Public Property DESCRIC As String = ""
    Public Property FINALIDADE As String = ""
    Public Property VENDAPORFRACAO As String = ""
    Public Property PRODUTOWEBDIASEMANA As String = ""
    Public Property promocaowebdiasemana As String = ""
    Public Property PVENDA As Decimal
    Public Property PROMOCAO As Decimal
    Public Property EPRECO As Decimal
    Public Property PPROMOENTREGA As Decimal
    Public Property PRECOBALCAO As Decimal
    Public Property PRECOPROMOCAOBALCAO As Decimal
    Public Property precoweb As Decimal
    Public Property PRECOWEBPROMOCAO As Decimal
    ''' <summary>
    ''' 1 for combos, 0 for plain products; the import methods force it on every entry, and
    ''' selecionar filters combo = 1 or 0 exactly, so a row holding any other value is never listed
    ''' by it.
    ''' </summary>
    Public Property combo As Integer
    ''' <summary>
    ''' Filled by callers for importSincProdComb; carregar never reads options, so a product loaded
    ''' by these methods always has an empty list here.
    ''' </summary>
    Public Property opcoescombo As New List(Of opcaocombo)

    ''' <summary>
    ''' Column list shared by the selects and salvar's insert; salvar's values list follows this
    ''' same order, so a column added here needs its parameter there in the same position, and
    ''' carregar must read it too. The trailing space keeps " from produto" and ", ativo" valid when
    ''' appended.
    ''' </summary>
    Private Const campos As String = "id_estabelecimento, codigo, codigo_pdv, nome, tipo, depart, maior, descric, finalidade, vendaporfracao, " &
        "produtowebdiasemana, promocaowebdiasemana, pvenda, promocao, epreco, ppromoentrega, precobalcao, precopromocaobalcao, precoweb, precowebpromocao, combo "

    ''' <summary>
    ''' Loads into this instance the store's product with that point-of-sale code. somenteAtivos
    ''' leaves out products taken out of the store's list; depart, when not 0, requires that
    ''' department. Returns False, with the fields untouched, when none matches.
    ''' </summary>
    Public Function selecionarProdID(id_estabelecimento As Integer, codigo As Integer, somenteAtivos As Boolean, depart As Integer) As Boolean
        Dim con As New MySqlConnector.MySqlConnection(conexao.cnmySQL)
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim dr As MySqlConnector.MySqlDataReader

        Try
            con.Open()
            cmd.Connection = con
            ' Matches the codigo column, not codigo_pdv. Each optional clause below starts and
            ' ends with a space so the concatenated text stays valid SQL.
            cmd.CommandText = "select " & campos & " from produto where id_estabelecimento = @id_estabelecimento and codigo = @codigo "
            If somenteAtivos Then cmd.CommandText &= " and ativo = 1 "
            ' 0 means no department filter, so a product cannot be requested in department 0
            ' specifically. Example: depart 5 for a product stored in department 3 gives False.
            If depart <> 0 Then
                cmd.CommandText &= " and depart = @depart "
                cmd.Parameters.AddWithValue("@depart", depart)
            End If
            ' Parameters are bound by name, so adding them after the optional @depart does not
            ' matter.
            cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
            cmd.Parameters.AddWithValue("@codigo", codigo)

            dr = cmd.ExecuteReader
            ' Only the first row read is loaded into this instance.
            If dr.Read() Then
                carregar(Me, dr)
                Return True
            End If
            Return False
        Catch ex As Exception
            ' Any database error becomes a new Exception holding only the message text, so callers
            ' tell a failure (exception) from no match (False); the original exception and its
            ' stack are not kept.
            Throw New Exception("Erro ao selecionar produto. Detalhes: " & ex.Message)
        Finally
            ' Runs after the Return inside Try as well, so every path closes the connection.
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' The store's products (combos False) or combos (combos True), by name. nome and descric,
    ''' when given, must appear in those fields; depart, when not 0, and finalidade, when given,
    ''' must match; somenteAtivos leaves out the products taken out of the store's list.
    ''' </summary>
    Public Function selecionar(id_estabelecimento As Integer, nome As String, descric As String, combos As Boolean, depart As Integer, finalidade As String, somenteAtivos As Boolean) As List(Of produto)
        Dim con As New MySqlConnector.MySqlConnection(conexao.cnmySQL)
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim dr As MySqlConnector.MySqlDataReader
        Dim lista As New List(Of produto)

        Try
            con.Open()
            cmd.Connection = con
            ' The combo filter is always present, so products and combos are never listed
            ' together.
            cmd.CommandText = "select " & campos & " from produto where id_estabelecimento = @id_estabelecimento and combo = @combo "
            cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
            cmd.Parameters.AddWithValue("@combo", If(combos, 1, 0))
            ' Nothing and "" both skip the filter. The text is wrapped in %, so nome "pizza"
            ' becomes "%pizza%" and matches any name containing it; a % or _ inside the text also
            ' acts as a wildcard.
            If Not String.IsNullOrEmpty(nome) Then
                cmd.CommandText &= " and nome like @nome "
                cmd.Parameters.AddWithValue("@nome", "%" & nome & "%")
            End If
            If Not String.IsNullOrEmpty(descric) Then
                cmd.CommandText &= " and descric like @descric "
                cmd.Parameters.AddWithValue("@descric", "%" & descric & "%")
            End If
            If depart <> 0 Then
                cmd.CommandText &= " and depart = @depart "
                cmd.Parameters.AddWithValue("@depart", depart)
            End If
            ' Unlike nome and descric, finalidade must equal the whole column value.
            If Not String.IsNullOrEmpty(finalidade) Then
                cmd.CommandText &= " and finalidade = @finalidade "
                cmd.Parameters.AddWithValue("@finalidade", finalidade)
            End If
            If somenteAtivos Then cmd.CommandText &= " and ativo = 1 "
            ' Appended last, after every where clause, since order by must follow them.
            cmd.CommandText &= " order by nome "

            dr = cmd.ExecuteReader
            Do While dr.Read()
                Dim item As New produto
                carregar(item, dr)
                lista.Add(item)
            Loop
            Return lista
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar produtos. Detalhes: " & ex.Message)
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' All the store's products (combos False) or combos (combos True), with no other filter than
    ''' somenteAtivos.
    ''' </summary>
    Public Function selecionarTodos(id_estabelecimento As Integer, combos As Boolean, somenteAtivos As Boolean) As List(Of produto)
        ' Nothing for finalidade, "" for nome and descric and 0 for depart are all skipped by
        ' selecionar, so only the store, combo and ativo filters apply.
        Return selecionar(id_estabelecimento, "", "", combos, 0, Nothing, somenteAtivos)
    End Function

    ''' <summary>
    ''' Makes the store's products (combos aside) the list sent: each is saved, and those not in the
    ''' list are taken out (ativo = 0). Every entry is saved under id_estabelecimento.
    ''' </summary>
    Public Function importarSincronizarProdutos(id_estabelecimento As Integer, lista As List(Of produto)) As Boolean
        Dim con As New MySqlConnector.MySqlConnection(conexao.cnmySQL)
        Dim trans As MySqlConnector.MySqlTransaction = Nothing

        Try
            con.Open()
            trans = con.BeginTransaction()

            ' First step of the sync: every plain product of the store goes inactive, then salvar
            ' sets ativo = 1 on each entry of the list. Example: stored codes 1, 2, 3 and list 2,
            ' 3, 4 leave 1 inactive, update 2 and 3 and insert 4. An empty list leaves every plain
            ' product inactive. Both steps share trans, so a failure part way restores the state
            ' before the call.
            Dim cmd As New MySqlConnector.MySqlCommand("update produto set ativo = 0 where id_estabelecimento = @id_estabelecimento and combo = 0 ", con, trans)
            cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
            cmd.ExecuteNonQuery()

            For Each p In lista
                ' Mutates the caller's objects. An entry whose CODIGO belongs to a stored combo
                ' turns that row into a plain product, since salvar updates combo as well.
                p.ID_ESTABELECIMENTO = id_estabelecimento
                p.combo = 0
                salvar(p, con, trans)
            Next

            trans.Commit()
            ' Never returns False: every failure throws after the rollback.
            Return True
        Catch ex As Exception
            ' trans is still Nothing when Open or BeginTransaction failed, so there is nothing to
            ' roll back then.
            If trans IsNot Nothing Then trans.Rollback()
            Throw New Exception("Erro ao importar/sincronizar produtos. Detalhes: " & ex.Message)
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Saves each combo of the list with its options and their products; a combo's former options
    ''' are replaced.
    ''' </summary>
    Public Function importSincProdComb(lista As List(Of produto), id_estabelecimento As Integer) As Boolean
        Dim con As New MySqlConnector.MySqlConnection(conexao.cnmySQL)
        Dim trans As MySqlConnector.MySqlTransaction = Nothing

        Try
            con.Open()
            trans = con.BeginTransaction()

            ' Unlike the product sync, combos absent from the list are left as they are; only the
            ' combos sent are saved and have their options rebuilt.
            For Each p In lista
                p.ID_ESTABELECIMENTO = id_estabelecimento
                p.combo = 1
                salvar(p, con, trans)

                ' The produtoopcaocombo rows go first, found through the join on their option;
                ' once the opcaocombo rows are deleted the join finds nothing, so swapping the two
                ' statements would leave those rows behind. Both statements run in one command.
                Dim cmd As New MySqlConnector.MySqlCommand("delete a from produtoopcaocombo a inner join opcaocombo b on (a.idopcaocombo = b.idopcaocombo) " &
                                            "where b.id_estabelecimento = @id_estabelecimento and b.codcombo = @codcombo; " &
                                            "delete from opcaocombo where id_estabelecimento = @id_estabelecimento and codcombo = @codcombo ", con, trans)
                cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
                cmd.Parameters.AddWithValue("@codcombo", p.CODIGO)
                cmd.ExecuteNonQuery()

                For Each opc In p.opcoescombo
                    cmd = New MySqlConnector.MySqlCommand("insert into opcaocombo (id_estabelecimento, codcombo, idproduto, iddepto, nome, quantidademin, quantidademax, sequencia, valor, fracionado, valorprod) " &
                                           "values (@id_estabelecimento, @codcombo, @idproduto, @iddepto, @nome, @quantidademin, @quantidademax, @sequencia, @valor, @fracionado, @valorprod) ", con, trans)
                    cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
                    cmd.Parameters.AddWithValue("@codcombo", p.CODIGO)
                    cmd.Parameters.AddWithValue("@idproduto", opc.idproduto)
                    cmd.Parameters.AddWithValue("@iddepto", opc.iddepto)
                    cmd.Parameters.AddWithValue("@nome", opc.nome)
                    cmd.Parameters.AddWithValue("@quantidademin", opc.quantidademin)
                    cmd.Parameters.AddWithValue("@quantidademax", opc.quantidademax)
                    cmd.Parameters.AddWithValue("@sequencia", opc.sequencia)
                    cmd.Parameters.AddWithValue("@valor", opc.valor)
                    ' The Boolean is stored as 1 or 0.
                    cmd.Parameters.AddWithValue("@fracionado", If(opc.fracionado, 1, 0))
                    cmd.Parameters.AddWithValue("@valorprod", opc.valorProd)
                    cmd.ExecuteNonQuery()
                    ' Auto-increment id of the option row just inserted; it links that option's
                    ' products below, and is read again for each option since each insert gets its
                    ' own.
                    Dim idopcaocombo = cmd.LastInsertedId

                    ' Only CODIGO, NOME, VENDAPORFRACAO and PVENDA of each choice are copied into
                    ' produtoopcaocombo; the chosen product itself is not saved into produto here.
                    For Each w In opc.produtos
                        cmd = New MySqlConnector.MySqlCommand("insert into produtoopcaocombo (idopcaocombo, codproduto, nome, vendaporfracao, pvenda) " &
                                               "values (@idopcaocombo, @codproduto, @nome, @vendaporfracao, @pvenda) ", con, trans)
                        cmd.Parameters.AddWithValue("@idopcaocombo", idopcaocombo)
                        cmd.Parameters.AddWithValue("@codproduto", w.produto.CODIGO)
                        cmd.Parameters.AddWithValue("@nome", w.produto.NOME)
                        cmd.Parameters.AddWithValue("@vendaporfracao", w.produto.VENDAPORFRACAO)
                        cmd.Parameters.AddWithValue("@pvenda", w.produto.PVENDA)
                        cmd.ExecuteNonQuery()
                    Next
                Next
            Next

            ' All combos of the list commit together; one failure rolls back every one, including
            ' combos saved earlier in the loop.
            trans.Commit()
            Return True
        Catch ex As Exception
            If trans IsNot Nothing Then trans.Rollback()
            Throw New Exception("Erro ao importar/sincronizar combos. Detalhes: " & ex.Message)
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts the product or, when the store already has that code, updates it; either way it is
    ''' in the store's list again (ativo = 1).
    ''' </summary>
    Private Sub salvar(p As produto, con As MySqlConnector.MySqlConnection, trans As MySqlConnector.MySqlTransaction)
        ' Insert or update in one statement: on duplicate key update rewrites the descriptive
        ' fields and prices, leaves id_estabelecimento, codigo and codigo_pdv as stored, and sets
        ' ativo = 1. It runs on the caller's connection and transaction, so it commits or rolls
        ' back with the caller's other steps.
        Dim cmd As New MySqlConnector.MySqlCommand("insert into produto (" & campos & ", ativo) values (@id_estabelecimento, @codigo, @codigo_pdv, @nome, @tipo, @depart, @maior, @descric, " &
                                    "@finalidade, @vendaporfracao, @produtowebdiasemana, @promocaowebdiasemana, @pvenda, @promocao, @epreco, @ppromoentrega, @precobalcao, " &
                                    "@precopromocaobalcao, @precoweb, @precowebpromocao, @combo, 1) on duplicate key update nome = values(nome), tipo = values(tipo), " &
                                    "depart = values(depart), maior = values(maior), descric = values(descric), finalidade = values(finalidade), vendaporfracao = values(vendaporfracao), " &
                                    "produtowebdiasemana = values(produtowebdiasemana), promocaowebdiasemana = values(promocaowebdiasemana), pvenda = values(pvenda), " &
                                    "promocao = values(promocao), epreco = values(epreco), ppromoentrega = values(ppromoentrega), precobalcao = values(precobalcao), " &
                                    "precopromocaobalcao = values(precopromocaobalcao), precoweb = values(precoweb), precowebpromocao = values(precowebpromocao), " &
                                    "combo = values(combo), ativo = 1 ", con, trans)
        cmd.Parameters.AddWithValue("@id_estabelecimento", p.ID_ESTABELECIMENTO)
        cmd.Parameters.AddWithValue("@codigo", p.CODIGO)
        cmd.Parameters.AddWithValue("@codigo_pdv", p.CODIGO_PDV)
        cmd.Parameters.AddWithValue("@nome", p.NOME)
        cmd.Parameters.AddWithValue("@tipo", p.TIPO)
        cmd.Parameters.AddWithValue("@depart", p.DEPART)
        cmd.Parameters.AddWithValue("@maior", p.MAIOR)
        cmd.Parameters.AddWithValue("@descric", p.DESCRIC)
        cmd.Parameters.AddWithValue("@finalidade", p.FINALIDADE)
        cmd.Parameters.AddWithValue("@vendaporfracao", p.VENDAPORFRACAO)
        cmd.Parameters.AddWithValue("@produtowebdiasemana", p.PRODUTOWEBDIASEMANA)
        cmd.Parameters.AddWithValue("@promocaowebdiasemana", p.promocaowebdiasemana)
        cmd.Parameters.AddWithValue("@pvenda", p.PVENDA)
        cmd.Parameters.AddWithValue("@promocao", p.PROMOCAO)
        cmd.Parameters.AddWithValue("@epreco", p.EPRECO)
        cmd.Parameters.AddWithValue("@ppromoentrega", p.PPROMOENTREGA)
        cmd.Parameters.AddWithValue("@precobalcao", p.PRECOBALCAO)
        cmd.Parameters.AddWithValue("@precopromocaobalcao", p.PRECOPROMOCAOBALCAO)
        cmd.Parameters.AddWithValue("@precoweb", p.precoweb)
        cmd.Parameters.AddWithValue("@precowebpromocao", p.PRECOWEBPROMOCAO)
        cmd.Parameters.AddWithValue("@combo", p.combo)
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Shared so it can fill any instance, Me or a new list item. String columns go through
    ''' ToString, so NULL gives "", while CInt and CDec throw on NULL; the select methods rethrow
    ''' that as their own error. opcoescombo and ativo are not read.
    ''' </summary>
    Private Shared Sub carregar(p As produto, dr As MySqlConnector.MySqlDataReader)
        p.ID_ESTABELECIMENTO = CInt(dr("id_estabelecimento"))
        p.CODIGO = CInt(dr("codigo"))
        p.CODIGO_PDV = CInt(dr("codigo_pdv"))
        p.NOME = dr("nome").ToString
        p.TIPO = dr("tipo").ToString
        p.DEPART = CInt(dr("depart"))
        p.MAIOR = dr("maior").ToString
        p.DESCRIC = dr("descric").ToString
        p.FINALIDADE = dr("finalidade").ToString
        p.VENDAPORFRACAO = dr("vendaporfracao").ToString
        p.PRODUTOWEBDIASEMANA = dr("produtowebdiasemana").ToString
        p.promocaowebdiasemana = dr("promocaowebdiasemana").ToString
        p.PVENDA = CDec(dr("pvenda"))
        p.PROMOCAO = CDec(dr("promocao"))
        p.EPRECO = CDec(dr("epreco"))
        p.PPROMOENTREGA = CDec(dr("ppromoentrega"))
        p.PRECOBALCAO = CDec(dr("precobalcao"))
        p.PRECOPROMOCAOBALCAO = CDec(dr("precopromocaobalcao"))
        p.precoweb = CDec(dr("precoweb"))
        p.PRECOWEBPROMOCAO = CDec(dr("precowebpromocao"))
        p.combo = CInt(dr("combo"))
    End Sub
End Class
