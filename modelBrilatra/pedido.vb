''' <summary>
''' An order placed on the platform (table pedido) with its customer, address, payment form, store
''' and items.
''' </summary>
Public Class pedido
    ''' <summary>
    ''' Picks the columns that selecionarPedidos matches pesquisa against.
    ''' </summary>
    Public Enum filtrPesquisa
        CLIENTE
        ENDEREÇO
        TELEFONE
    End Enum

    Public Sub New(estabelecimento As Estabelecimento)
        ' carregar may later replace this store with a new one holding only an id, when the row
        ' belongs to another store.
        Me.estabelecimento = estabelecimento
    End Sub

    Public Property codpedido As Integer
    Public Property estabelecimento As Estabelecimento
    Public Property cliente As New Cliente
    Public Property localidade As New localidade
    Public Property forma As New forma
    Public Property itens As New List(Of itemModel)
    Public Property subtotal As Decimal
    Public Property taxa As Decimal
    Public Property desconto As Decimal
    Public Property total As Decimal
    Public Property troco As Decimal
    Public Property valorPgto As Decimal
    Public Property pgtoOnline As Boolean
    Public Property retirarNoLocal As Boolean
    Public Property retirarLocDef As Boolean
    Public Property endLocEspecifico As String = ""
    ''' <summary>"P" for the platform's own orders; the point-of-sale's empresa code otherwise.</summary>
    Public Property aplicacao As String = "P"
    Public Property data As Date
    ''' <summary>01/01/1900 when no date is given.</summary>
    Public Property dataEntrega As Date = semData
    Public Property dataProducao As Date = semData
    Public Property dataConcluido As Date = semData
    Public Property producao As Boolean
    Public Property entrega As Boolean
    Public Property concluido As Boolean
    ''' <summary>"N" waiting for import, "S" imported, "C" import failed.</summary>
    Public Property statusImportacao As String = "N"
    Public Property codPedidoTaltatix As Integer
    Public Property idEntregaTaltatix As Long
    Public Property codClienteTaltatix As Integer
    Public Property CodFuncionario As Integer
    Public Property idFormaPgto As Integer
    Public Property obsentrega As String = ""
    ''' <summary>"" not answered, "S" accepted, "N" rejected.</summary>
    Public Property autorizacaoLoja As String = ""
    Public Property msgAutorizacao_rejeicao As String = ""
    Public Property expirado As Boolean

    ''' <summary>
    ''' This single date marks "no date". lerData and gravarData translate it to and from database
    ''' NULL, and the date properties start with it.
    ''' </summary>
    Private Shared ReadOnly semData As Date = New Date(1900, 1, 1)

    ''' <summary>
    ''' The left joins keep an order even when its customer, payment form or customer-store link row
    ''' is missing; the joined columns then read as DBNull and load as "" through ToString. The cli_
    ''' aliases keep the customer's address columns apart from the order's own endereco, numero,
    ''' bairro and so on in p.*. The where clause is appended directly after the trailing space.
    ''' </summary>
    Private Const sqlPedido As String = "select p.*, c.nome as cli_nome, c.email as cli_email, c.tel as cli_tel, c.cel as cli_cel, c.cpf as cli_cpf, c.cep as cli_cep, c.ender as cli_ender, c.numero as cli_numero, c.complemento as cli_complemento, c.bairro as cli_bairro, c.cidade as cli_cidade, c.referencia as cli_referencia, f.idFormaTaltatix, f.nome as forma_nome, f.codigoCartao, ce.idclientetaltatix from pedido p left join cliente c on c.idcliente = p.idcliente left join formapagamento f on f.idformapgto = p.idformapgto left join clienteestabelecimento ce on ce.idcliente = p.idcliente and ce.id_estabelecimento = p.id_estabelecimento "

    ''' <summary>A date column left empty reads as 01/01/1900, and 01/01/1900 is saved as empty.</summary>
    Private Shared Function lerData(v As Object) As Date
        ' IIf returns Object, which is converted to Date on return: DBNull gives 01/01/1900, and a
        ' stored date is passed through unchanged.
        Return IIf(IsDBNull(v), semData, v)
    End Function

    Private Shared Function gravarData(d As Date) As Object
        ' The reverse of lerData: 01/01/1900 is saved as NULL, so a stage not reached yet keeps an
        ' empty column.
        Return IIf(d = semData, DBNull.Value, d)
    End Function

    Private Sub carregar(dr As MySqlConnector.MySqlDataReader)
        ' Columns assigned directly rely on implicit conversion from the reader's value, so they
        ' must not be NULL. Only the date columns go through lerData, and the text columns go
        ' through ToString.
        Me.codpedido = dr("codpedido")
        Me.data = dr("data")
        Me.dataEntrega = lerData(dr("dataEntrega"))
        Me.dataProducao = lerData(dr("dataProducao"))
        Me.dataConcluido = lerData(dr("dataConcluido"))
        Me.producao = dr("producao")
        Me.entrega = dr("entrega")
        Me.concluido = dr("concluido")
        Me.subtotal = dr("subtotal")
        Me.taxa = dr("taxa")
        Me.desconto = dr("desconto")
        Me.total = dr("total")
        Me.troco = dr("troco")
        Me.valorPgto = dr("valorPgto")
        Me.pgtoOnline = dr("pgtoOnline")
        Me.retirarNoLocal = dr("retirarNoLocal")
        Me.retirarLocDef = dr("retirarLocDef")
        Me.endLocEspecifico = dr("endLocEspecifico").ToString
        Me.aplicacao = dr("aplicacao").ToString
        Me.obsentrega = dr("obsentrega").ToString
        Me.statusImportacao = dr("statusImportacao").ToString
        Me.codPedidoTaltatix = dr("codPedidoTaltatix")
        Me.idEntregaTaltatix = dr("idEntregaTaltatix")
        Me.codClienteTaltatix = dr("codClienteTaltatix")
        Me.CodFuncionario = dr("CodFuncionario")
        Me.idFormaPgto = dr("idformapgto")
        Me.autorizacaoLoja = dr("autorizacaoLoja").ToString
        Me.msgAutorizacao_rejeicao = dr("msgAutorizacao_rejeicao").ToString
        Me.expirado = dr("expirado")

        ' The delivery address comes from the order row itself. The customer's own address below
        ' comes from the cli_ columns.
        Me.localidade = New localidade With {
            .endereco = dr("endereco").ToString, .numero = dr("numero").ToString,
            .complemento = dr("complemento").ToString, .bairro = dr("bairro").ToString,
            .referencia = dr("referencia").ToString, .telefoneContato = dr("telefoneContato").ToString}

        ' idclientetaltatix is NULL when the customer has no link row for this store; it then
        ' becomes 0.
        Me.cliente = New Cliente With {
            .idcliente = dr("idcliente"), .nome = dr("cli_nome").ToString, .email = dr("cli_email").ToString,
            .tel = dr("cli_tel").ToString, .cel = dr("cli_cel").ToString, .cpf = dr("cli_cpf").ToString,
            .cep = dr("cli_cep").ToString, .ender = dr("cli_ender").ToString, .numero = dr("cli_numero").ToString,
            .complemento = dr("cli_complemento").ToString, .bairro = dr("cli_bairro").ToString,
            .cidade = dr("cli_cidade").ToString, .referencia = dr("cli_referencia").ToString,
            .idclientetaltatix = IIf(IsDBNull(dr("idclientetaltatix")), 0, dr("idclientetaltatix"))}

        ' The form reuses the order's idFormaPgto, so it stays consistent with the field saved by
        ' atualizarPedido.
        Me.forma = New forma With {
            .idFormaPgto = Me.idFormaPgto, .idFormaTaltatix = dr("idFormaTaltatix").ToString,
            .nome = dr("forma_nome").ToString, .codigoCartao = dr("codigoCartao").ToString}

        ' The store's id is kept here until the store itself is loaded.
        If IsNothing(Me.estabelecimento) OrElse Me.estabelecimento.id_estabelecimento <> dr("id_estabelecimento") Then
            ' The new store holds only its id and is marked not loaded; carregarPedidos fills it.
            ' When the id matches, the current store and its flag are kept.
            Me.estabelecimento = New Estabelecimento With {.id_estabelecimento = dr("id_estabelecimento")}
            Me.estabelecimentoCarregado = False
        End If
    End Sub

    ''' <summary>
    ''' True by default: a store passed in from outside counts as loaded until carregar swaps it for
    ''' a row of another store.
    ''' </summary>
    Private estabelecimentoCarregado As Boolean = True

    ''' <summary>
    ''' Reads the orders the where clause picks, then each one's items with their sub-items, add-ons
    ''' and platform products, and its store. estab, when given, is the store the orders belong to.
    ''' </summary>
    Private Shared Function carregarPedidos(cmd As MySqlConnector.MySqlCommand, filtro As String, estab As Estabelecimento, Optional destino As pedido = Nothing) As List(Of pedido)
        Dim lista As New List(Of pedido)
        ' filtro must begin with the where clause and may use only parameters already on cmd.
        cmd.CommandText = sqlPedido & filtro
        ' All order rows are read and the reader is closed before any store or item query runs on
        ' the same command and connection.
        Using dr = cmd.ExecuteReader
            While dr.Read
                ' With destino given, that instance is filled and the loop stops after the first
                ' row; otherwise each row gets a new order.
                Dim p As pedido = If(destino, New pedido(estab))
                ' A given estab replaces the order's store before carregar runs, so carregar keeps
                ' it when the ids match.
                If Not IsNothing(estab) Then p.estabelecimento = estab
                p.carregar(dr)
                lista.Add(p)
                If Not IsNothing(destino) Then Exit While
            End While
        End Using

        ' Each store id is loaded once and shared. Ten orders of store 7 lead to one
        ' SelecionaEstabelecimento call, and all ten hold the same instance.
        Dim lojas As New Dictionary(Of Integer, Estabelecimento)
        For Each p In lista
            If Not p.estabelecimentoCarregado Then
                Dim id As Integer = p.estabelecimento.id_estabelecimento
                If Not lojas.ContainsKey(id) Then
                    lojas(id) = New Estabelecimento
                    lojas(id).SelecionaEstabelecimento(id)
                End If
                p.estabelecimento = lojas(id)
                p.estabelecimentoCarregado = True
            End If
            ' carregarItens clears the command's parameters, so the order filter is gone after the
            ' first order; that is why this runs only after the order rows are read.
            p.carregarItens(cmd)
        Next
        Return lista
    End Function

    Private Sub carregarItens(cmd As MySqlConnector.MySqlCommand)
        ' Keyed by idPedidoItem, so add-ons and sub-items can find their item directly.
        Dim todos As New Dictionary(Of Integer, itemModel)
        ' Clearing drops the caller's filter parameters, so only @codpedido is bound for the item
        ' queries.
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@codpedido", Me.codpedido)
        ' Ordering by id makes the items join the dictionary, and then the lists, in the order
        ' they were saved.
        cmd.CommandText = "select * from pedidoitem where codpedido=@codpedido order by idPedidoItem"
        Using dr = cmd.ExecuteReader
            While dr.Read
                Dim it As New itemModel With {
                    .idPedidoItem = dr("idPedidoItem"), .codpedido = dr("codpedido"),
                    .idPedidoItemPai = dr("idPedidoItemPai"), .codigo = dr("codigo"), .qtd = dr("qtd"),
                    .valor = dr("valor"), .total = dr("total"), .obs = dr("obs").ToString,
                    .valorObs = dr("valorObs"), .vinculo = dr("vinculo")}
                todos.Add(it.idPedidoItem, it)
            End While
        End Using

        cmd.CommandText = "select a.* from pedidoitemadicional a inner join pedidoitem i on i.idPedidoItem = a.idPedidoItem where i.codpedido=@codpedido order by a.idPedidoItemAdicional"
        Using dr = cmd.ExecuteReader
            While dr.Read
                todos(dr("idPedidoItem")).adicionais.Add(New obsLancada With {
                    .idPedidoItemAdicional = dr("idPedidoItemAdicional"), .codobs = dr("codobs"),
                    .descricao = dr("descricao").ToString, .quant = dr("quant"), .valor = dr("valor")})
            End While
        End Using

        Me.itens = New List(Of itemModel)
        ' An item whose parent is in this order goes under that parent's itens; a parent of 0, or
        ' one not found, makes it a top-level item. For example, item 12 with parent 10 goes
        ' inside item 10, while an item with parent 99 that is absent stays at the top level.
        For Each it In todos.Values
            If it.idPedidoItemPai > 0 AndAlso todos.ContainsKey(it.idPedidoItemPai) Then
                todos(it.idPedidoItemPai).itens.Add(it)
            Else
                Me.itens.Add(it)
            End If
            ' Each item, sub-items included, runs its own product query by the point-of-sale code
            ' within the order's store. The store must already be set, which carregarPedidos
            ' ensures before calling here.
            it.produto = New produto
            it.produto.selecionarProdID(Me.estabelecimento.id_estabelecimento, it.codigo, False, 0)
        Next
    End Sub

    ''' <summary>
    ''' The store's orders waiting for import (statusImportacao "N"), oldest first.
    ''' </summary>
    Public Function consultaImportaPedidosImportacao(estabelecimento As Estabelecimento) As List(Of pedido)
        ' Me is not used here; the given store is passed on, so orders matching its id keep it and
        ' no store is reloaded.
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.Parameters.AddWithValue("@id_estabelecimento", estabelecimento.id_estabelecimento)
            ' codpedido grows with each new order, so sorting by it gives oldest first.
            Return carregarPedidos(cmd, "where p.id_estabelecimento=@id_estabelecimento and p.statusImportacao='N' order by p.codpedido", estabelecimento)
        Catch ex As Exception
            Throw New Exception("Erro ao consultar pedidos para importação. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Saves statusImportacao: "S" imported, "C" import failed. Either takes the order off the
    ''' import list.
    ''' </summary>
    Public Function atualizarPedidoImportacaoPedido() As Boolean
        ' Writes only statusImportacao, keyed by codpedido. False means no order has that code.
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "update pedido set statusImportacao=@statusImportacao where codpedido=@codpedido"
            cmd.Parameters.AddWithValue("@statusImportacao", Me.statusImportacao)
            cmd.Parameters.AddWithValue("@codpedido", Me.codpedido)
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao atualizar importação do pedido. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Saves the order's import fields and its authorization answer.
    ''' </summary>
    Public Function atualizarPedido() As Boolean
        ' Dates, totals, address and items are not written here, only the import fields and the
        ' authorization answer.
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "update pedido set statusImportacao=@statusImportacao, codPedidoTaltatix=@codPedidoTaltatix, idEntregaTaltatix=@idEntregaTaltatix, codClienteTaltatix=@codClienteTaltatix, CodFuncionario=@CodFuncionario, idformapgto=@idformapgto, obsentrega=@obsentrega, autorizacaoLoja=@autorizacaoLoja, msgAutorizacao_rejeicao=@msgAutorizacao_rejeicao where codpedido=@codpedido"
            With cmd.Parameters
                .AddWithValue("@statusImportacao", Me.statusImportacao)
                .AddWithValue("@codPedidoTaltatix", Me.codPedidoTaltatix)
                .AddWithValue("@idEntregaTaltatix", Me.idEntregaTaltatix)
                .AddWithValue("@codClienteTaltatix", Me.codClienteTaltatix)
                .AddWithValue("@CodFuncionario", Me.CodFuncionario)
                .AddWithValue("@idformapgto", Me.idFormaPgto)
                .AddWithValue("@obsentrega", Me.obsentrega)
                .AddWithValue("@autorizacaoLoja", Me.autorizacaoLoja)
                .AddWithValue("@msgAutorizacao_rejeicao", Me.msgAutorizacao_rejeicao)
                .AddWithValue("@codpedido", Me.codpedido)
            End With
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao atualizar pedido. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes only autorizacaoLoja. The rejection message is saved only by atualizarPedido.
    ''' </summary>
    Public Function atualizarPedidoAutorizacaoLoja() As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "update pedido set autorizacaoLoja=@autorizacaoLoja where codpedido=@codpedido"
            cmd.Parameters.AddWithValue("@autorizacaoLoja", Me.autorizacaoLoja)
            cmd.Parameters.AddWithValue("@codpedido", Me.codpedido)
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao atualizar autorização do pedido. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Loads the order cod into this instance; codpedido is 0 when there is none.
    ''' </summary>
    Public Function selecionarPedidoGerenciador(cod As Integer) As Boolean
        Return selecionarPedido(cod)
    End Function

    Public Function selecionarPedido(cod As Integer) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.Parameters.AddWithValue("@codpedido", cod)
            ' With no matching row, carregar never runs, so codpedido stays 0 and False is
            ' returned; the other fields keep whatever they held before.
            Me.codpedido = 0
            ' Me is the target, and no store is given: the store is reloaded from the row unless
            ' Me already holds one with the same id.
            Return carregarPedidos(cmd, "where p.codpedido=@codpedido", Nothing, Me).Count > 0
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar pedido. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' The store's orders placed between the two moments, oldest first; with pesquisa given, only
    ''' those whose customer name, address (street or district) or phone (contact, phone or mobile)
    ''' contains it, as filtro says.
    ''' </summary>
    Public Function selecionarPedidos(dataInicial As Date, dataFinal As Date, id_estabelecimento As Integer, pesquisa As String, filtro As filtrPesquisa) As List(Of pedido)
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            ' between includes both ends. A dataFinal of 10/05 at 00:00 leaves out an order placed
            ' at 10/05 14:00, so a whole day needs its end time.
            Dim sql As String = "where p.id_estabelecimento=@id_estabelecimento and p.data between @dataInicial and @dataFinal "
            cmd.Parameters.AddWithValue("@id_estabelecimento", id_estabelecimento)
            cmd.Parameters.AddWithValue("@dataInicial", dataInicial)
            cmd.Parameters.AddWithValue("@dataFinal", dataFinal)
            ' pesquisa must not be Nothing. Blank or spaces-only text adds no filter; otherwise
            ' the trimmed text may match anywhere.
            If pesquisa.Trim.Length > 0 Then
                cmd.Parameters.AddWithValue("@pesquisa", "%" & pesquisa.Trim & "%")
                Select Case filtro
                    Case filtrPesquisa.CLIENTE
                        sql &= "and c.nome like @pesquisa "
                    Case filtrPesquisa.ENDEREÇO
                        sql &= "and (p.endereco like @pesquisa or p.bairro like @pesquisa) "
                    Case filtrPesquisa.TELEFONE
                        sql &= "and (p.telefoneContato like @pesquisa or c.tel like @pesquisa or c.cel like @pesquisa) "
                End Select
            End If
            Return carregarPedidos(cmd, sql & "order by p.data, p.codpedido", Nothing)
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar pedidos. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Moves the order to its next stage (in production, out for delivery, finished), stamps that
    ''' stage's time and saves it. A finished order stays as it is and returns False.
    ''' </summary>
    Public Function AlteraStatus(pedido As pedido) As Boolean
        ' Works on the order passed in, not on Me, and advances one stage per call. With producao
        ' True and entrega False, only entrega and dataEntrega change.
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            If Not pedido.producao Then
                pedido.producao = True
                pedido.dataProducao = Now
            ElseIf Not pedido.entrega Then
                pedido.entrega = True
                pedido.dataEntrega = Now
            ElseIf Not pedido.concluido Then
                pedido.concluido = True
                pedido.dataConcluido = Now
            Else
                ' Returns before any connection exists; that is why the Finally checks for
                ' Nothing.
                Return False
            End If
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "update pedido set producao=@producao, dataProducao=@dataProducao, entrega=@entrega, dataEntrega=@dataEntrega, concluido=@concluido, dataConcluido=@dataConcluido where codpedido=@codpedido"
            With cmd.Parameters
                .AddWithValue("@producao", pedido.producao)
                ' gravarData keeps the dates of stages not yet reached as NULL in the database.
                .AddWithValue("@dataProducao", gravarData(pedido.dataProducao))
                .AddWithValue("@entrega", pedido.entrega)
                .AddWithValue("@dataEntrega", gravarData(pedido.dataEntrega))
                .AddWithValue("@concluido", pedido.concluido)
                .AddWithValue("@dataConcluido", gravarData(pedido.dataConcluido))
                .AddWithValue("@codpedido", pedido.codpedido)
            End With
            ' The changed flags and dates are already set on the passed order even if this update
            ' matches no row or fails.
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao alterar status do pedido. Detalhes: " & ex.Message)
        Finally
            ' The connection is Nothing when the order was already finished.
            If Not IsNothing(cmd.Connection) Then cmd.Connection.Close()
        End Try
    End Function
End Class
