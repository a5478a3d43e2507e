''' <summary>
''' The point-of-sale's local classes (produto, depto, formaPgto, cliente, observacao,
''' OpcaoComboModel) as the program calls them, against taltatix behind the SQL Server stand-in.
''' Rows are seeded through MariaDB with this test's own codes and removed afterwards.
''' </summary>
Public Class LocalClassesTests
    Implements IDisposable

    Private Shared ReadOnly rnd As New Random()
    ''' <summary>
    ''' rnd.Next(1, 9999) gives 1 to 9998, so base runs from 600010 to 699980 and is a multiple of
    ''' 10. For example, 37 gives base 600370, so this test's products are 600371 to 600374. Keeping
    ''' base on a whole ten gives each instance its own block base+1 to base+9, which the cleanup
    ''' ranges rely on.
    ''' </summary>
    Private ReadOnly base As Integer = 600000 + rnd.Next(1, 9999) * 10
    Private ReadOnly limpeza As New List(Of String)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so EscreverUdl runs before every test and each
    ''' test draws its own base.
    ''' </summary>
    Public Sub New()
        EscreverUdl()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The statements run in the order they were queued. Statements without @p0, such as the
        ' depto delete, ignore the base argument.
        For Each s In limpeza
            Sql("taltatix", s, base)
        Next
    End Sub

    ''' <summary>A department with code 950 + n, replacing any row left with that code.</summary>
    Private Function depto(n As Integer, nome As String, finalidade As String, situacao As String) As String
        ' Department codes are fixed at 950 + n, not derived from base. For example, n = 1 gives
        ' "951". That is why the insert first deletes any row left behind with that code.
        Dim cod = CStr(950 + n)
        Sql("taltatix", "delete from depto where codigo = @p0; insert into depto (codigo, nome, finalidade, situacao, completa1und, deptosVinculados) values (@p0, @p1, @p2, @p3, 'N', '  1')", cod, nome, finalidade, situacao)
        ' The code is written into the text because Dispose passes only base as a parameter.
        limpeza.Add("delete from depto where codigo = '" & cod & "'")
        Return cod
    End Function

    ''' <summary>Products base+1 VENDA, base+2 BRILATRA, base+3 VENDA/COMBO, base+4 ENTRADA in depart.</summary>
    Private Sub produtos(depart As String)
        ' The lowercase "brilatra" is still expected to be found by produto.selecionar for base+2.
        Dim fins = {"VENDA", "brilatra", "VENDA/COMBO", "ENTRADA"}
        For i = 1 To 4
            ' Every product gets the same prices and vendaporfracao 'SNS'. The test reads these
            ' back as pvenda 12.5, pvendaPrazo 11, precoEntrega 13.5, precoweb 14 and
            ' permiteVenderMeio True. Names are "Tds <base> <i>", so a search by "Tds <base>" sees
            ' only this instance's rows.
            Sql("taltatix", "insert into produto (codigo, nome, depart, finalidade, pvenda, pvenda2, epreco, precoweb, vendaporfracao, descric) values (@p0, @p1, @p2, @p3, 12.5, 11, 13.5, 14, 'SNS', 'desc')",
                base + i, "Tds " & base & " " & i, depart, fins(i - 1))
        Next
        ' The range base+1 to base+9 stays inside this instance's block because base is a multiple
        ' of 10.
        limpeza.Add("delete from produto where codigo between @p0 + 1 and @p0 + 9")
    End Sub

    <Fact>
    Public Sub ProdutoSelecionaSoVendaEBrilatraEListasDeixamOCombo()
        Dim dep = depto(1, "TDS PROD", "SAIDA", "ATIVO")
        produtos(dep)
        Dim p As New GerenciadorBrilatra.produto
        Assert.True(p.selecionar(base + 1))
        Assert.Equal("Tds " & base & " 1", p.nome)
        Assert.Equal(dep, p.depart)
        Assert.Equal(12.5D, CDec(p.pvenda))
        Assert.Equal(11D, p.pvendaPrazo)
        Assert.Equal(13.5D, p.precoEntrega)
        Assert.True(p.permiteVenderMeio)
        Assert.True(New GerenciadorBrilatra.produto().selecionar(base + 2))
        Assert.True(New GerenciadorBrilatra.produto().selecionar(base + 3))
        ' Single selection accepts VENDA, brilatra and VENDA/COMBO, but returns False for the
        ' ENTRADA product.
        Assert.False(New GerenciadorBrilatra.produto().selecionar(base + 4))

        ' The name search returns only base+1 and base+2, leaving out both the combo and the
        ' ENTRADA product. Codes are sorted because the list order is not part of what is checked.
        Dim lista = New GerenciadorBrilatra.produto().selecionar("Tds " & base)
        Assert.Equal({base + 1, base + 2}, lista.Select(Function(x) x.codigo).OrderBy(Function(x) x).ToArray())
        Assert.Equal(14D, lista.First(Function(x) x.codigo = base + 1).precoweb)
        Dim doDepto = New GerenciadorBrilatra.produto().selecionarProdDepto(dep)
        Assert.Equal({base + 1, base + 2}, doDepto.Select(Function(x) x.codigo).OrderBy(Function(x) x).ToArray())
    End Sub

    <Fact>
    Public Sub DeptoListaAtivosDeSaidaPorNomeECarregaPeloCodigo()
        ' Department b (951) has finalidade "saida/venda" and is still expected in the listing of
        ' exit departments.
        Dim b = depto(1, "TDS B", "saida/venda", "ATIVO")
        Dim a = depto(2, "TDS A", "SAIDA", "ATIVO")
        Dim entrada = depto(3, "TDS C", "ENTRADA", "ATIVO")
        Dim inativo = depto(4, "TDS D", "SAIDA", "INATIVO")
        ' Other departments in the shared database are filtered out by the "TDS " prefix.
        Dim lista = New GerenciadorBrilatra.depto().selecionar().Where(Function(d) d.nome.StartsWith("TDS ")).Select(Function(d) d.codigo).ToArray()
        ' Only the active SAIDA departments appear, ordered by name. "TDS A" (952) comes before
        ' "TDS B" (951), so the order follows nome, not codigo. The ENTRADA and INATIVO
        ' departments are absent.
        Assert.Equal({CInt(a), CInt(b)}, lista)

        Dim d1 As New GerenciadorBrilatra.depto
        Assert.True(d1.selecionar(b))
        Assert.Equal("TDS B", d1.nome)
        Assert.Equal("  1", d1.DeptosVinculados)
    End Sub

    <Fact>
    Public Sub FormaPgtoNovaTemOCodigoSeguinteDaLojaAlinhadoEmTres()
        Dim idForma = base + 7
        ' The store's existing codes are '  9' and ' 12', so the new form is expected to get '
        ' 13': one above the highest, 12, right-aligned in three characters.
        Sql("taltatix", "insert into ticket (codigo, codloja, nome, bairro) values ('  9', @p0, 'DINHEIRO', 'DINHEIRO'), (' 12', @p0, 'VISA', 'CARTAO')", base)
        ' The cleanup deletes both by store and by the new form's id.
        limpeza.Add("delete from ticket where codloja = @p0 or idformabrilatra = @p0 + 7")
        Dim f As New GerenciadorBrilatra.formaPgto
        Assert.True(f.cadastraFormaBrilatra(idForma, "ELO TDS"))
        Dim nova = Linhas("taltatix", "select codigo, banco, codfinalizadora from ticket where codloja = @p0 and idformabrilatra = @p1", base, idForma)
        Assert.Equal(" 13", nova.Rows(0)("codigo"))
        Assert.Equal("999", nova.Rows(0)("banco"))

        Assert.True(f.selecionarByIdFormaBrilatra(idForma))
        Assert.Equal("ELO TDS", f.nome)
        Assert.Equal("CARTAO", f.tipo)
        Assert.Equal(idForma, f.idFormaBrilatra)
        ' Already registered: nothing more is inserted.
        Assert.True(f.cadastraFormaBrilatra(idForma, "OUTRA"))
        ' A second call with a different name still leaves exactly one row for that id.
        Assert.Equal(1, Linhas("taltatix", "select * from ticket where codloja = @p0 and idformabrilatra = @p1", base, idForma).Rows.Count)
    End Sub

    <Fact>
    Public Sub ClienteInseridoNaLojaEAtualizadoComCelularNoFoneVazio()
        ' codloja is a shared field read by reflection. It is set to base so the new customer and
        ' its cleanup stay on this test's store, and the Finally block restores it even when an
        ' assertion fails.
        Dim antes = Modulo.GetField("codloja").GetValue(Nothing)
        Modulo.GetField("codloja").SetValue(Nothing, base)
        Try
            Dim c As New GerenciadorBrilatra.cliente With {.nome = "Cliente Tds", .fone = "(11) 3333-4444", .celular = "", .cep = "01.234-567", .cpf = "123.456.789-09"}
            Assert.True(c.inserir())
            limpeza.Add("delete from clientes where codloja = @p0")
            Dim r = Linhas("taltatix", "select * from clientes where codigo = @p0", c.codigo).Rows(0)
            Assert.Equal(base, r("codloja"))
            Assert.Equal("Cliente Tds", r("nome"))
            ' Formatted input is stored as digits only. "(11) 3333-4444" becomes "1133334444" and
            ' "01.234-567" becomes "01234567".
            Assert.Equal("1133334444", r("fone"))
            Assert.Equal("01234567", r("cep"))

            c.fone = ""
            c.celular = "(11) 99999-8888"
            Assert.True(c.atualizar())
            ' With fone blank, the celular digits land in fone: "(11) 99999-8888" becomes
            ' "11999998888".
            Assert.Equal("11999998888", Sql("taltatix", "select fone from clientes where codigo = @p0", c.codigo))
            ' No row has code -1, so atualizar reports False.
            c.codigo = -1
            Assert.False(c.atualizar())
        Finally
            Modulo.GetField("codloja").SetValue(Nothing, antes)
        End Try
    End Sub

    <Fact>
    Public Sub ObservacaoComDeptosEProdutosVinculados()
        Dim dep = depto(1, "TDS OBS", "SAIDA", "ATIVO")
        ' nivel and codGrupoobservac are null here. selecionar is expected to give nivel 2 and
        ' codGrupoObservac 0, while the list form gives nivel 0 further down.
        Sql("taltatix", "insert into observac (codigo, descricao, valor, qtdeVinculoAoProduto, ProdutoEstoque, nivel, codGrupoobservac) values (@p0 + 1, 'BORDA TDS', 4.5, 1.5, 77, null, null)", base)
        ' No produto row is seeded for base+2, yet getObsProduto is still expected to return that
        ' code.
        Sql("taltatix", "insert into obsdepto (codobs, coddepto) values (@p0 + 1, @p1); insert into obsproduto (codobs, codproduto) values (@p0 + 1, @p0 + 2)", base, dep)
        limpeza.Add("delete from observac where codigo = @p0 + 1; delete from obsdepto where codobs = @p0 + 1; delete from obsproduto where codobs = @p0 + 1")
        Dim o As New GerenciadorBrilatra.observacao
        Assert.True(o.selecionar(base + 1))
        Assert.Equal("BORDA TDS", o.descricao)
        Assert.Equal(4.5D, o.valor)
        Assert.Equal(1.5D, o.QtdeVinculoAoProduto)
        Assert.Equal(77, o.produtoEstoque)
        Assert.Equal(2, o.nivel)
        Assert.Equal(0, o.codGrupoObservac)
        Assert.True(o.getDeptosVinculados())
        Assert.Equal({CInt(dep)}, o.deptos.Select(Function(d) d.codigo).ToArray())
        Assert.Equal({base + 2}, o.getObsProduto().Select(Function(p) p.CODIGO).ToArray())
        Assert.False(New GerenciadorBrilatra.observacao().selecionar(base + 9))
        ' A null valor reads as 0.
        Sql("taltatix", "insert into observac (codigo, descricao, valor) values (@p0 + 3, 'SEM VALOR TDS', null)", base)
        limpeza.Add("delete from observac where codigo = @p0 + 3")
        Dim semValor As New GerenciadorBrilatra.observacao
        Assert.True(semValor.selecionar(base + 3))
        Assert.Equal(0D, semValor.valor)

        ' The list reads a null nivel as 0.
        Dim item = New GerenciadorBrilatra.observacao().selecionar().Single(Function(x) x.codigo = base + 1)
        Assert.Equal(0, item.nivel)
    End Sub

    <Fact>
    Public Sub OpcoesComboEmSequenciaComProdutosDoDeptoOuFixo()
        Dim dep = depto(1, "TDS COMBO", "SAIDA", "ATIVO")
        produtos(dep)
        ' SABOR (sequence 2) draws from the department and charges 2.5 per unit for a total of 5.
        ' BEBIDA (sequence 1) is the fixed product base+2.
        Sql("taltatix", "insert into opcaocombo (codCombo, codproduto, codDepto, descricao, quantidade, qtdeMinima, valorUni, valorTotal, sequencia, cobrarprecoproduto) values " &
            "(@p0 + 3, null, @p1, 'SABOR', 2, 1, 2.5, 5, 2, 'S'), (@p0 + 3, @p0 + 2, null, 'BEBIDA', 1, 1, 0, 0, 1, 'N')", base, dep)
        ' idOpcaoCombo is generated by the database, so it is read back before the SABOR option's
        ' products can be linked.
        Dim idSabor = Sql("taltatix", "select idOpcaoCombo from opcaocombo where codCombo = @p0 + 3 and sequencia = 2", base)
        Sql("taltatix", "insert into opcaocomboproduto (idOpcaoCombo, codProduto) values (@p0, @p1), (@p0, @p2)", idSabor, base + 1, base + 4)
        ' Linked products are deleted first, through a subquery on the combo, while their parent
        ' options still exist.
        limpeza.Add("delete from opcaocomboproduto where idOpcaoCombo in (select idOpcaoCombo from opcaocombo where codCombo = @p0 + 3); delete from opcaocombo where codCombo = @p0 + 3")

        Dim opcoes = New GerenciadorBrilatra.OpcaoComboModel().selecionaOpcoesCombo(base + 3)
        ' Options come back in sequence order, so BEBIDA precedes SABOR even though it was
        ' inserted second.
        Assert.Equal({"BEBIDA", "SABOR"}, opcoes.Select(Function(o) o.descricao).ToArray())
        ' An option with no department yields an empty nomeDepto.
        Assert.Equal("", opcoes(0).nomeDepto)
        Assert.Equal({base + 2}, opcoes(0).produtos.Select(Function(p) p.codigo).ToArray())
        Assert.Equal("TDS COMBO", opcoes(1).nomeDepto)
        Assert.Equal(5D, opcoes(1).valorTotal)
        ' The ENTRADA product linked to the option cannot be sold and is left out.
        Assert.Equal({base + 1}, opcoes(1).produtos.Select(Function(p) p.codigo).ToArray())
    End Sub

    <Fact>
    Public Sub ErroDoBancoChegaNaMensagemDoChamador()
        Sql("taltatix", "insert into ticket (codigo, codloja, nome, bairro) values ('  1', @p0, 'DINHEIRO', 'DINHEIRO')", base)
        limpeza.Add("delete from ticket where codloja = @p0 or idformabrilatra = @p0 + 8")
        ' A name longer than the column fails in the database.
        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() Call New GerenciadorBrilatra.formaPgto().cadastraFormaBrilatra(base + 8, New String("X"c, 80)))
        ' The caller sees a fixed prefix followed by the database's own text, which names the
        ' column 'nome'.
        Assert.StartsWith("Erro ao selecionar forma. Detalhes: ", ex.Message)
        Assert.Contains("'nome'", ex.Message)
    End Sub
End Class
