''' <summary>
''' Orders: platform orders imported into the point-of-sale database,
''' printed, searched, moved through their stages, accepted and rejected, each through the
''' program's own code.
''' </summary>
Public Class OrderTests
    ' Point-of-sale codes of this class's products (8601 burger, 8602 soda, 8603 combo) and add-ons.
    Private Const BURGER = 8601, REFRI = 8602, COMBO = 8603, BACON = 8611, CHEDDAR = 8612

    ''' <summary>
    ''' The shared constructor runs once for the class. It seeds fixed-code point-of-sale products
    ''' and add-ons that every test here uses. Because it uses replace into, a rerun over rows
    ''' already present does not fail.
    ''' </summary>
    Shared Sub New()
        EscreverUdl()
        For Each p In {({BURGER, "X-BURGUER"}), ({REFRI, "REFRIGERANTE"}), ({COMBO, "COMBO FAMILIA"})}
            Sql("taltatix", "replace into produto (codigo, nome, depart, fiscal, finalidade, impresso, impresse, cozinha, cozinhe) values (@p0, @p1, '  1', 'T01', 'VENDA', 'N', 'N', 'S', 'N')", p(0), p(1))
        Next
        ' BACON costs 3 and CHEDDAR costs 2.
        Sql("taltatix", "replace into observac (codigo, descricao, valor, qtdeVinculoAoProduto, ProdutoEstoque) values (@p0, 'BACON', 3, 1, 0), (@p1, 'CHEDDAR', 2, 0, 0)", BACON, CHEDDAR)
    End Sub

    ''' <summary>A new store on the platform with its products, printing to caminho; it becomes estabBrilatra.</summary>
    Private Shared Function novaLoja(taltatix As String, Optional caminho As String = "") As modelBrilatra.Estabelecimento
        ' The printer row is created first because the store points at it through idImpressora.
        ' Each insert returns its own new id through last_insert_id.
        Dim idImp = Sql("brilatra", "insert into impressora (caminho) values (@p0); select last_insert_id()", caminho)
        ' The taltatix argument is "S" in the import tests and "N" in the print, search, progress
        ' and authorization tests.
        Dim id = Sql("brilatra", "insert into estabelecimento (nome, situacao, taltatix, maquino_moventra, imprimirComandoEntrega, idImpressora) values ('Loja Pedidos', 'ABERTO', @p0, 3, 'S', @p1); select last_insert_id()", taltatix, idImp)
        ' Platform products reuse the point-of-sale codes, and only COMBO has combo set to 1.
        Sql("brilatra", "insert into produto (id_estabelecimento, codigo, nome, combo) values (@p0, @p1, 'X-BURGUER', 0), (@p0, @p2, 'REFRIGERANTE', 0), (@p0, @p3, 'COMBO FAMILIA', 1)", id, BURGER, REFRI, COMBO)
        Dim loja As New modelBrilatra.Estabelecimento
        loja.SelecionaEstabelecimento(id)
        ' estabBrilatra and codloja are shared members set by reflection. Each call to novaLoja
        ' replaces the store that the program's code sees.
        Modulo.GetProperty("estabBrilatra").SetValue(Nothing, loja)
        Modulo.GetField("codloja").SetValue(Nothing, 1)
        Return loja
    End Function

    Private Shared Function novoCliente(nome As String, tel As String) As Integer
        Return Sql("brilatra", "insert into cliente (nome, email, tel, cel, cpf, ender, numero, complemento, bairro, cidade, referencia) values (@p0, 'cli@example.com', @p1, '', '123.456.789-09', 'Rua das Flores', '10', 'Apto 2', 'Centro', 'Cidade', 'Perto da praça'); select last_insert_id()", nome, tel)
    End Function

    ''' <summary>
    ''' An order paid in cash: 2 burgers with bacon and 2 cheddar, two sodas bound together (vinculo
    ''' 7) and a combo of a burger with bacon and a soda. produto is the first item's code.
    ''' </summary>
    Private Shared Function novoPedido(loja As Integer, cliente As Integer, Optional endereco As String = "Rua das Flores", Optional fone As String = "11999990000",
                                       Optional expirado As Boolean = False, Optional produto As Integer = BURGER) As Integer
        ' Each order gets its own payment form with idFormaTaltatix '01'. That code heads the
        ' imported forma column.
        Dim forma = Sql("brilatra", "insert into formapagamento (idFormaTaltatix, nome) values ('01', 'Dinheiro'); select last_insert_id()")
        ' The totals agree with one another: subtotal 41 + taxa 5 - desconto 1 = total 45, and
        ' valorPgto 50 - 45 = troco 5.
        Dim cod As Integer = Sql("brilatra", "insert into pedido (id_estabelecimento, idcliente, idformapgto, data, endereco, numero, complemento, bairro, referencia, telefoneContato, subtotal, taxa, desconto, total, troco, valorPgto, expirado) " &
                                  "values (@p0, @p1, @p2, now(), @p3, '10', 'Apto 2', 'Centro', 'Portão azul', @p4, 41, 5, 1, 45, 5, 50, @p5); select last_insert_id()", loja, cliente, forma, endereco, fone, expirado)
        ' Each item's total is qtd × valor, computed in SQL. Only the top-level item whose code
        ' equals produto gets the note "sem cebola". The new id is returned so children and
        ' add-ons can refer to it.
        Dim item = Function(codigo As Integer, qtd As Decimal, valor As Decimal, vinculo As Integer, pai As Integer) As Integer
                       Return Sql("brilatra", "insert into pedidoitem (codpedido, idPedidoItemPai, codigo, qtd, valor, total, obs, vinculo) values (@p0, @p1, @p2, @p3, @p4, @p3 * @p4, @p5, @p6); select last_insert_id()",
                                   cod, pai, codigo, qtd, valor, IIf(codigo = produto And pai = 0, "sem cebola", ""), vinculo)
                   End Function
        ' Every add-on is priced at 2.
        Dim adicional = Sub(idItem As Integer, codobs As Integer, nome As String, quant As Decimal)
                            Sql("brilatra", "insert into pedidoitemadicional (idPedidoItem, codobs, descricao, quant, valor) values (@p0, @p1, @p2, @p3, 2)", idItem, codobs, nome, quant)
                        End Sub
        Dim idBurger = item(produto, 2, 10, 0, 0)
        adicional(idBurger, BACON, "BACON", 1)
        adicional(idBurger, CHEDDAR, "CHEDDAR", 2)
        ' The two sodas share vinculo 7, and after import they share indiceagru B.
        item(REFRI, 1, 4, 7, 0)
        item(REFRI, 1, 4, 7, 0)
        Dim idCombo = item(COMBO, 1, 15, 0, 0)
        ' The combo's children are priced at 0 and hang from the combo through idPedidoItemPai.
        adicional(item(BURGER, 1, 0, 0, idCombo), BACON, "BACON", 1)
        item(REFRI, 1, 0, 0, idCombo)
        Return cod
    End Function

    Private Shared Function pendentes(loja As modelBrilatra.Estabelecimento) As List(Of modelBrilatra.pedido)
        Return New modelBrilatra.pedido(loja).consultaImportaPedidosImportacao(loja)
    End Function

    Private Shared Function status(cod As Integer) As String
        Return Sql("brilatra", "select statusImportacao from pedido where codpedido=@p0", cod)
    End Function

    <Fact>
    Public Sub PedidoDeLojaTaltatixImportadoNoPdvEClienteReaproveitado()
        Dim loja = novaLoja("S")
        Dim cli = novoCliente("Maria Importada", "1133334444")
        Dim cod1 = novoPedido(loja.id_estabelecimento, cli)
        Dim cod2 = novoPedido(loja.id_estabelecimento, cli)
        ' Only cod2 gets a scheduled delivery date, so the two imports can be compared on
        ' dataentrega.
        Sql("brilatra", "update pedido set dataEntrega='2026-12-24 19:30:00' where codpedido=@p0", cod2)

        Dim lista = pendentes(loja)
        ' Pending orders are listed in creation order.
        Assert.Equal({cod1, cod2}, lista.Select(Function(p) p.codpedido).ToArray)
        Assert.True(New GerenciadorBrilatra.entrega().importarListaPedidosPDK(lista))

        Dim ent = Linhas("taltatix", "select * from entrega where numeropedidoDelivery in (@p0, @p1) order by identrega", cod1.ToString, cod2.ToString)
        Assert.Equal(2, ent.Rows.Count)
        Dim e = ent.Rows(0)
        Assert.Equal("Maria Importada", e("nomcliente"))
        ' The address joins endereco, numero and complemento as "Rua das Flores, 10 - Apto 2".
        Assert.Equal("Rua das Flores, 10 - Apto 2", e("endereco"))
        ' The payment code is followed by the paid amount right-aligned in 8 characters. Eight
        ' spaces plus "50.00" is 13 characters, and the last 8 are "   50.00". The decimal
        ' separator follows the current culture.
        Assert.Equal("01" & Right("        " & FormatNumber(50, 2), 8), e("forma"))
        Assert.Equal(45D, CDec(e("total")))
        Assert.Equal("S", e("pedidoFinalizado"))
        ' The same platform customer is linked once to one point-of-sale customer.
        Assert.Equal(e("cliente"), ent.Rows(1)("cliente"))
        ' The platform's scheduled delivery date is kept; without one the import moment stands.
        Assert.Equal(New Date(2026, 12, 24, 19, 30, 0), CDate(ent.Rows(1)("dataentrega")))
        ' An order without a scheduled date must fall within five minutes of now.
        Assert.InRange(CDate(e("dataentrega")), Now.AddMinutes(-5), Now.AddMinutes(5))
        Assert.Equal(1L, Sql("taltatix", "select count(*) from clientes where codigo=@p0 and nome='Maria Importada'", e("cliente")))

        Dim mov = Linhas("taltatix", "select * from moventra where id_entrega=@p0 order by idmoventra", e("identrega"))
        ' Six movement rows come from the order. The burger is A, the two linked sodas are B, the
        ' combo is C, and its children are D and E.
        Assert.Equal({"A", "B", "B", "C", "D", "E"}, mov.Rows.Cast(Of DataRow)().Select(Function(r) r("indiceagru").ToString).ToArray)
        Assert.All(mov.Rows.Cast(Of DataRow)(), Sub(r) Assert.Equal(e("numero"), r("numero")))
        Assert.Equal({BURGER, REFRI, REFRI, COMBO, BURGER, REFRI}, mov.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("produto"))).ToArray)
        ' Combo children point at the combo's row; the burger's note carries its add-ons.
        Assert.Equal(mov.Rows(3)("idmoventra"), mov.Rows(4)("idcombo"))
        Assert.Equal(mov.Rows(3)("idmoventra"), mov.Rows(5)("idcombo"))
        ' The note carries the item's own text followed by its add-ons, separated by backslashes.
        ' CHEDDAR, with quantity 2, gets a "2-" prefix, while BACON, with quantity 1, gets none.
        Assert.Equal("sem cebola\BACON\2-CHEDDAR", mov.Rows(0)("obs"))
        ' Add-ons are also written as obslancada rows: BACON and CHEDDAR for the first burger,
        ' then BACON for the combo's burger, which is row 4.
        Dim obs = Linhas("taltatix", "select o.idmoventra, o.codobs, o.quantidade from obslancada o inner join moventra m on m.idmoventra=o.idmoventra where m.id_entrega=@p0 order by o.idobslancada", e("identrega"))
        Assert.Equal({BACON, CHEDDAR, BACON}, obs.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("codobs"))).ToArray)
        Assert.Equal(mov.Rows(4)("idmoventra"), obs.Rows(2)("idmoventra"))

        Assert.Equal("S", status(cod1))
        ' The platform order records the point-of-sale number, and afterwards nothing is left
        ' pending.
        Assert.Equal(CInt(e("numero")), Sql("brilatra", "select codPedidoTaltatix from pedido where codpedido=@p0", cod1))
        Assert.Empty(pendentes(loja))
    End Sub

    <Fact>
    Public Sub PedidoComProdutoAusenteNoPdvNaoEhImportado()
        Dim loja = novaLoja("S")
        ' Code 8699 exists only on the platform, never in the point-of-sale produto table.
        Dim cod = novoPedido(loja.id_estabelecimento, novoCliente("João Sem Produto", "1100000000"), produto:=8699)
        Sql("brilatra", "insert into produto (id_estabelecimento, codigo, nome) values (@p0, 8699, 'FORA DO PDV')", loja.id_estabelecimento)

        ' The failed import leaves no entrega row and keeps the status at N.
        Assert.ThrowsAny(Of Exception)(Function() New GerenciadorBrilatra.entrega().importarListaPedidosPDK(pendentes(loja)))
        Assert.Equal(0L, Sql("taltatix", "select count(*) from entrega where numeropedidoDelivery=@p0", cod.ToString))
        Assert.Equal("N", status(cod))
    End Sub

    <Fact>
    Public Sub PedidoDeOutraLojaMarcadoEImpresso()
        ' A temporary file serves as the printer path, so the printed ticket can be read back.
        Dim ticket = Path.GetTempFileName()
        Dim loja = novaLoja("N", ticket)
        Dim cod = novoPedido(loja.id_estabelecimento, novoCliente("Ana Impressa", "1122223333"))
        Dim frm = Principal()

        Importar(frm)
        frm.adicionaComponentePedido()

        Assert.Equal("S", status(cod))
        Assert.Contains(cod, CType(Membro(frm, "FlpanelPedidos"), FlowLayoutPanel).Controls.Cast(Of GerenciadorBrilatra.ControlPedido).Select(Function(c) c.CPCodPedido))
        ' The balloon goes before the display does, or the icon's finalizer fails at the end of the run.
        Membro(frm, "NotifyIcon1").Visible = False
        ' The ticket is decoded with code page 850 before its text is searched.
        Dim texto = Text.Encoding.GetEncoding(850).GetString(File.ReadAllBytes(ticket))
        File.Delete(ticket)
        ' The address, neighbourhood and note appear in upper case, combo children are printed
        ' with a "  >" prefix, and the totals and change use the current culture's number format.
        For Each parte In {"PEDIDO: " & cod, "Cliente: Ana Impressa", "End: RUA DAS FLORES, 10", "Bairro: CENTRO", "Fone Contato: 11999990000",
                           "X-BURGUER", "REFRIGERANTE", "COMBO FAMILIA", "BACON", "CHEDDAR", " Obs: SEM CEBOLA", "  >X-", "  >Refrigerante",
                           FormatNumber(41, 2), FormatNumber(5, 2), FormatNumber(45, 2), "DINHEIRO", "R$ " & FormatNumber(50, 2), "TROCO: R$ " & FormatNumber(5, 2)}
            Assert.Contains(parte, texto)
        Next
    End Sub

    <Fact>
    Public Sub PesquisaPorNumeroClienteEnderecoETelefone()
        Dim loja = novaLoja("N")
        Dim a = novoPedido(loja.id_estabelecimento, novoCliente("Carlos Busca", "1140001000"), "Avenida Paulista", "11911112222")
        Dim b = novoPedido(loja.id_estabelecimento, novoCliente("Beatriz Busca", "1140002000"), "Rua Augusta", "11933334444")
        Dim frm = Principal()
        Dim painel As FlowLayoutPanel = Membro(frm, "FlpanelPedidos")
        ' Each search checks a radio button, types the text and refreshes the list without any
        ' dialog, then returns the codes of the cards shown.
        Dim achados = Function(radio As String, texto As String) As Integer()
                          CType(Membro(frm, radio), RadioButton).Checked = True
                          CType(Membro(frm, "txtPesquisa"), TextBox).Text = texto
                          Assert.Empty(ComDialogos(Sub() Chamar(frm, "AtualizaPedidosDia")))
                          Return painel.Controls.Cast(Of GerenciadorBrilatra.ControlPedido).Select(Function(c) c.CPCodPedido).ToArray
                      End Function

        Assert.Equal({a}, achados("rdCliente", "Carlos"))
        Assert.Equal({b}, achados("rdEndereco", "Augusta"))
        ' "3333" matches only b's contact phone, 11933334444.
        Assert.Equal({b}, achados("rdTelefone", "3333"))
        ' "40001000" matches only a's customer phone, 1140001000, not a contact phone, so the
        ' phone search also covers the customer's number.
        Assert.Equal({a}, achados("rdTelefone", "40001000"))
        Assert.Equal({b}, achados("rdNpedido", b.ToString))
        Assert.Equal({a, b}, achados("rdCliente", ""))
        ' An empty search lists both orders, and the revenue is their two totals: 45 + 45 = 90.
        Assert.Equal("Faturamento: R$" & FormatNumber(90, 2), CType(Membro(frm, "lblTotalFaturamento"), Label).Text)
    End Sub

    <Fact>
    Public Sub CartaoAbreODetalheComItensESubitens()
        Dim loja = novaLoja("N")
        Dim pedido As New modelBrilatra.pedido(loja)
        pedido.selecionarPedido(novoPedido(loja.id_estabelecimento, novoCliente("Paula Detalhe", "1140003000")))
        Dim frm = Principal()
        frm.Show()
        ' The main form is shown before the click, and the detail window is then expected among
        ' its MDI children.
        Assert.Empty(ComDialogos(Sub() Call New GerenciadorBrilatra.ControlPedido(pedido).Pedido_click()))
        Dim detalhe = frm.MdiChildren.OfType(Of GerenciadorBrilatra.frmConsultaPedido).Single
        Dim nomes = CType(Membro(detalhe, "dgvItens"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value).ToArray
        ' The grid lists every item in order, combo children included, with the name in the second
        ' column.
        Assert.Equal({"X-BURGUER", "REFRIGERANTE", "REFRIGERANTE", "COMBO FAMILIA", "X-BURGUER", "REFRIGERANTE"}, nomes)
        Assert.Equal("Paula Detalhe", CType(Membro(detalhe, "lblCliente"), Label).Text)
        detalhe.Close()
    End Sub

    <Fact>
    Public Sub AndamentoPassaPelasTresEtapas()
        Dim loja = novaLoja("N")
        Dim cod = novoPedido(loja.id_estabelecimento, novoCliente("Rita Andamento", "1160000000"))
        Dim p As New modelBrilatra.pedido(Nothing)
        p.selecionarPedido(cod)
        Dim painel As FlowLayoutPanel = Membro(Principal(), "FlpanelPedidos")
        ' The card is added so the label named "lblStatus" & cod can be found after each step.
        painel.Controls.Add(New GerenciadorBrilatra.ControlPedido(p))

        For Each etapa In {"EM PRODUÇÃO", "SAIU P/ ENTREGA", "FINALIZADO"}
            ' Each click moves the order forward by one stage.
            Chamar(New GerenciadorBrilatra.frmAndamento(p), "btProxAndamento_Click", Nothing, EventArgs.Empty)
            Assert.Equal(etapa, painel.Controls.Find("lblStatus" & cod, True).First.Text)
        Next
        Dim salvo As New modelBrilatra.pedido(Nothing)
        salvo.selecionarPedido(cod)
        Assert.True(salvo.producao And salvo.entrega And salvo.concluido)
        ' The stored dates run in order: dataProducao, then dataEntrega, then dataConcluido, all
        ' within five minutes of now.
        Assert.InRange(salvo.dataProducao, Now.AddMinutes(-5), salvo.dataEntrega)
        Assert.InRange(salvo.dataConcluido, salvo.dataEntrega, Now.AddMinutes(5))

        ' Progress asked for another order replaces the window already open.
        Dim outro As New modelBrilatra.pedido(Nothing)
        outro.selecionarPedido(novoPedido(loja.id_estabelecimento, novoCliente("Rui Andamento", "1160000001")))
        Dim frm = Principal()
        frm.Show()
        Assert.Empty(ComDialogos(Sub()
                                     frm.frmConsultaAndamentoPedido(p)
                                     frm.frmConsultaAndamentoPedido(outro)
                                 End Sub))
        Dim aberto = frm.MdiChildren.OfType(Of GerenciadorBrilatra.frmAndamento).Single
        ' A single progress window remains, and it holds the second order.
        Assert.Same(outro, Membro(aberto, "_pedido"))
        aberto.Close()
    End Sub

    <Fact>
    Public Sub AutorizacaoAceitaRecusaExpiradoERejeita()
        Dim loja = novaLoja("N")
        Dim cli = novoCliente("Paulo Autoriza", "1150000000")
        Dim aceito = novoPedido(loja.id_estabelecimento, cli)
        Dim expirado = novoPedido(loja.id_estabelecimento, cli, expirado:=True)
        ' lista(0) is the accepted order and lista(1) is the expired one, following creation
        ' order.
        Dim lista = pendentes(loja)
        ' The result joins autorizacaoLoja and the rejection message. A bare "|" shows that both
        ' are blank.
        Dim autorizacao = Function(cod As Integer) Sql("brilatra", "select concat(autorizacaoLoja, '|', msgAutorizacao_rejeicao) from pedido where codpedido=@p0", cod)
        Dim clicar = Sub(f As Form, botao As String) CType(Membro(f, botao), Button).PerformClick()

        ' The handler clicks Aceitar on each form shown. No message is expected, and the order is
        ' stored as accepted.
        Dim msgs = ComDialogos(Sub() Call New GerenciadorBrilatra.frmAutorizacaoPedido(lista(0)).ShowDialog(), Sub(f) clicar(f, "btnAceitar"))
        Assert.Empty(msgs)
        Assert.Equal("S|", autorizacao(aceito))

        ' Aceitar is refused for the expired order, which stays open until it is rejected with a reason.
        msgs = ComDialogos(Sub() Call New GerenciadorBrilatra.frmAutorizacaoPedido(lista(1)).ShowDialog(),
                           Sub(f)
                               ' The handler first gets the authorization form and then the
                               ' rejection form. On the rejection form it fills in a reason and
                               ' confirms.
                               If TypeOf f Is GerenciadorBrilatra.frmRejeicao Then
                                   CType(Membro(f, "cboMotivo"), ComboBox).Text = "Fora da área"
                                   clicar(f, "btnConfirmar")
                               Else
                                   clicar(f, "btnAceitar")
                                   ' For the expired order, Aceitar writes nothing.
                                   Assert.Equal("|", autorizacao(expirado))
                                   clicar(f, "btnRejeitar")
                               End If
                           End Sub)
        ' Exactly two messages are expected, and the first names the order as EXPIRADO. Rejecting
        ' stores N together with the chosen reason.
        Assert.Equal(2, msgs.Count)
        Assert.Contains("EXPIRADO", msgs(0))
        Assert.Equal("N|Fora da área", autorizacao(expirado))
    End Sub
End Class
