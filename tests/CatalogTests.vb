''' <summary>
''' The catalog a store exports: frmImportSincTaltatix with its grids filled from the
''' point-of-sale (taltatix, behind the SQL Server stand-in) and rows checked as a user would, its
''' sync functions sending them to the platform's tables (brilatra). Each test uses its own store
''' and point-of-sale codes.
''' </summary>
Public Class CatalogTests
    Implements IDisposable

    ''' <summary>
    ''' Shared so that each test class instance, which xUnit creates anew for every test, draws
    ''' fresh codes from one generator rather than from identically seeded ones.
    ''' </summary>
    Private Shared ReadOnly rnd As New Random()
    ''' <summary>
    ''' A store id from 900001 to 999998, so rows on the platform can be selected by
    ''' id_estabelecimento without meeting another test's rows.
    ''' </summary>
    Private ReadOnly loja As Integer = 900000 + rnd.Next(1, 99999)
    ''' <summary>
    ''' A multiple of ten from 800010 up, so the point-of-sale codes base + 1 to base + 5 stay
    ''' inside one block of ten. Base Mod 900 is then a multiple of ten up to 890, so the department
    ''' codes built from it stay at three digits or fewer.
    ''' </summary>
    Private ReadOnly base As Integer = 800000 + rnd.Next(1, 99999) * 10
    Private ReadOnly forms As New List(Of Form)
    Private ReadOnly limpeza As New List(Of String)

    Public Sub New()
        EscreverUdl()
        ' Points the program's module-level store at this test's id, so the rows the sync writes
        ' can be found under loja.
        Modulo.GetProperty("estabBrilatra").GetValue(Nothing).id_estabelecimento = loja
    End Sub

    ''' <summary>
    ''' Forms close before their seed rows go. Only taltatix is cleaned; platform rows stay under
    ''' the random store id.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In forms
            f.Close()
            f.Dispose()
        Next
        For Each s In limpeza
            Sql("taltatix", s, base)
        Next
    End Sub

    ''' <summary>A point-of-sale department, sold ("SAIDA") and active, as the form lists them.</summary>
    Private Function seedDepto(codigo As Integer, nome As String) As String
        ' Department codes are three-character strings padded on the left, e.g. 20 gives " 20" and
        ' 850 gives "850". CInt of the result, used by the tests, ignores the padding.
        Dim cod = Right("   " & codigo, 3)
        ' The delete lets a code left over from an earlier run be seeded again; "1,2" is the
        ' linked-departments text the depto test expects back.
        Sql("taltatix", "delete from depto where codigo = @p0; insert into depto (codigo, nome, finalidade, situacao, completa1und, deptosVinculados) values (@p0, @p1, 'SAIDA', 'ATIVO', '', @p2)", cod, nome, "1,2")
        limpeza.Add("delete from depto where codigo = '" & cod & "'")
        Return cod
    End Function

    Private Sub seedProduto(codigo As Integer, nome As String, depart As String, finalidade As String, Optional nomei As String = "", Optional fracao As String = "N")
        ' The fixed prices and weekday texts are the values
        ' ProdutosAdicionadosSincronizadosERemovidos expects on the platform; finalidade
        ' "VENDA/COMBO" is what the combo test seeds its combos with.
        Sql("taltatix", "insert into produto (codigo, nome, nomei, tipo, depart, pvenda, promocao, epreco, ppromoentrega, precoBalcao, precoPromocaoBalcao, precoweb, precowebpromocao, finalidade, maior, descric, vendaporfracao, PRODUTOWEBDIASEMANA, promocaowebdiasemana) " &
            "values (@p0, @p1, @p2, 'UN', @p3, 12.5, 11, 13.5, 12, 10, 9, 14, 13, @p4, 'N', 'desc', @p5, '1234567', '17')", codigo, nome, nomei, depart, finalidade, fracao)
        limpeza.Add("delete from produto where codigo = " & codigo)
    End Sub

    Private Function abrir(Optional aba As String = Nothing) As GerenciadorBrilatra.frmImportSincTaltatix
        ' Fails here, rather than in a message box the form would block on, when the point-of-sale
        ' database cannot be read.
        Call New GerenciadorBrilatra.depto().selecionar()
        Dim f As New GerenciadorBrilatra.frmImportSincTaltatix
        forms.Add(f)
        f.Show()
        ' Pending messages run before the tab is changed, and again after it, so the grids are
        ' filled when abrir returns.
        Application.DoEvents()
        If aba IsNot Nothing Then Membro(f, "TabControl1").SelectedTab = Membro(f, aba)
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Column 1 holds the code; Nothing when no row has it, which the tests use to show a row has
    ''' left a grid.
    ''' </summary>
    Private Shared Function linha(f As Object, grid As String, codigo As Integer) As DataGridViewRow
        Return CType(Membro(f, grid), DataGridView).Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CInt(r.Cells(1).Value) = codigo)
    End Function

    ''' <summary>Clicks the check box of the row with that code, as a user would.</summary>
    Private Shared Sub clicar(f As Object, grid As String, ParamArray codigos() As Integer)
        For Each c In codigos
            ' The handler is called directly with column 0, the check box, and the row's index; a
            ' code missing from the grid throws here.
            Chamar(f, grid & "_CellContentClick", Membro(f, grid), New DataGridViewCellEventArgs(0, linha(f, grid, c).Index))
        Next
    End Sub

    Private Shared Function marcado(f As Object, grid As String, codigo As Integer) As Boolean
        Return linha(f, grid, codigo).Cells(0).Value = True
    End Function

    <Fact>
    Public Sub DepartamentosMarcadosSaoOsAtivosDaLoja()
        ' d1 and d2 are both active on the point of sale, but only d1 is checked; the platform's
        ' own code +12 does not exist there.
        Dim d1 = seedDepto(base Mod 900 + 10, "BEBIDAS " & base)
        Dim d2 = seedDepto(base Mod 900 + 11, "DOCES " & base)
        Sql("brilatra", "insert into depto (id_estabelecimento, codigo, nome, situacao) values (@p0, @p1, 'ANTIGO', 'ATIVO')", loja, base Mod 900 + 12)

        Dim f = abrir("tabDepto")
        clicar(f, "dgvDeptos", CInt(d1))
        Assert.True(f.importSincDeptos())

        Dim dt = Linhas("brilatra", "select codigo, nome, situacao, completa1und, deptoweb, deptosvinculados from depto where id_estabelecimento = @p0 order by codigo", loja)
        ' Two rows: d1 as sent, and the platform's old department set INATIVO. d2 was not checked,
        ' so it is not sent.
        Assert.Equal(2, dt.Rows.Count)
        ' The empty completa1und arrives as "N", and deptoweb is set to "S".
        Assert.Equal({CInt(d1), "BEBIDAS " & base, "ATIVO", "N", "S", "1,2"}, dt.Rows(0).ItemArray)
        Assert.Equal("INATIVO", dt.Rows(1)("situacao"))

        Dim f2 = abrir("tabDepto")
        ' On reopening, a department already on the platform comes back checked.
        Assert.True(marcado(f2, "dgvDeptos", CInt(d1)))
        Assert.False(marcado(f2, "dgvDeptos", CInt(d2)))
    End Sub

    <Fact>
    Public Sub ProdutosAdicionadosSincronizadosERemovidos()
        Dim dp = seedDepto(base Mod 900 + 20, "LANCHES " & base)
        seedProduto(base + 1, "X-BURGUER", dp, "VENDA", "X-BURGUER DA CASA")
        seedProduto(base + 2, "X-SALADA", dp, "VENDA")

        Dim f = abrir()
        clicar(f, "dgvProduto", base + 1, base + 2)
        Chamar(f, "btnAdd_Click", Nothing, EventArgs.Empty)
        ' btnAdd takes checked rows out of the product grid before any sync.
        Assert.Null(linha(f, "dgvProduto", base + 1))
        Assert.True(f.importSincProdutos())

        Dim dt = Linhas("brilatra", "select codigo, nome, tipo, depart, pvenda, promocao, epreco, ppromoentrega, precobalcao, precopromocaobalcao, precoweb, precowebpromocao, finalidade, produtowebdiasemana, promocaowebdiasemana, combo, ativo from produto where id_estabelecimento = @p0 order by codigo", loja)
        Assert.Equal(2, dt.Rows.Count)
        ' The name is nomei when it is given ("X-BURGUER DA CASA"); X-SALADA, with an empty nomei,
        ' keeps nome. Combo and active come back as tinyint.
        Assert.Equal({base + 1, "X-BURGUER DA CASA", "UN", CInt(dp), 12.5D, 11D, 13.5D, 12D, 10D, 9D, 14D, 13D, "VENDA", "1234567", "17", CSByte(0), CSByte(1)}, dt.Rows(0).ItemArray)
        Assert.Equal("X-SALADA", dt.Rows(1)("nome"))

        ' Reopened, the platform's products fill the right grid and leave the left one.
        Dim f2 = abrir()
        Assert.NotNull(linha(f2, "dgvProdutosBrilatra", base + 2))
        Assert.Null(linha(f2, "dgvProduto", base + 2))
        clicar(f2, "dgvProdutosBrilatra", base + 2)
        Chamar(f2, "btnDelete_Click", Nothing, EventArgs.Empty)
        Assert.True(f2.importSincProdutos())

        ' After removal and a second sync, only base + 1 remains among the store's products.
        Assert.Equal({base + 1}, New modelBrilatra.produto().selecionar(loja, "", "", False, 0, Nothing, True).Select(Function(p) p.CODIGO))
        Dim f3 = abrir()
        Assert.Null(linha(f3, "dgvProdutosBrilatra", base + 2))
        Assert.NotNull(linha(f3, "dgvProduto", base + 2))
        Assert.NotNull(linha(f3, "dgvProdutosBrilatra", base + 1))
    End Sub

    <Fact>
    Public Sub CombosComOpcoesESeusProdutos()
        Dim dc = seedDepto(base Mod 900 + 30, "PIZZAS " & base)
        seedProduto(base + 1, "PIZZA CALABRESA", dc, "VENDA", "", "S")
        seedProduto(base + 2, "PIZZA MUSSARELA", dc, "VENDA")
        seedProduto(base + 3, "REFRIGERANTE", "", "VENDA")
        seedProduto(base + 4, "COMBO PIZZA " & base, "", "VENDA/COMBO")
        seedProduto(base + 5, "COMBO SOLO " & base, "", "VENDA/COMBO")
        ' Option products are deleted through the join first, while their opcaocombo rows still
        ' exist to match codCombo.
        limpeza.Add("delete a from opcaocomboproduto a inner join opcaocombo b on a.idOpcaoCombo = b.idOpcaoCombo where b.codCombo = @p0 + 4")
        limpeza.Add("delete from opcaocombo where codCombo = @p0 + 4")
        ' ExecuteScalar returns the value of the trailing select, the new option's id, which links
        ' the two pizzas to it below.
        Dim o1 = Sql("taltatix", "insert into opcaocombo (codCombo, codproduto, codDepto, descricao, quantidade, qtdeMinima, valorUni, valorTotal, sequencia, cobrarprecoproduto) values (@p0, 0, @p1, 'SABOR', 2, 1, 2.5, 5, 1, 'S'); select last_insert_id()", base + 4, dc)
        Sql("taltatix", "insert into opcaocomboproduto (idOpcaoCombo, codProduto) values (@p0, @p1), (@p0, @p2)", o1, base + 1, base + 2)
        ' A second option fixed to one product with no department, charged without the product's
        ' price ('N').
        Sql("taltatix", "insert into opcaocombo (codCombo, codproduto, codDepto, descricao, quantidade, qtdeMinima, valorUni, valorTotal, sequencia, cobrarprecoproduto) values (@p0, @p1, null, 'BEBIDA', 1, 1, 0, 0, 2, 'N')", base + 4, base + 3)

        Dim f = abrir("TabCombos")
        clicar(f, "dgvCombos", base + 4)
        Assert.True(f.importSincCombos())
        ' A second sync replaces the combo's options rather than adding to them.
        Assert.True(f.importSincCombos())

        Dim prods = Linhas("brilatra", "select codigo, nome, combo from produto where id_estabelecimento = @p0", loja)
        ' Single fails if the combo's component products were sent as well; only the combo itself
        ' goes, flagged combo = 1.
        Assert.Equal({base + 4, "COMBO PIZZA " & base, CSByte(1)}, prods.Rows.Cast(Of DataRow).Single().ItemArray)
        Dim opcs = Linhas("brilatra", "select idproduto, iddepto, nome, quantidademin, quantidademax, sequencia, valor, fracionado, valorprod, " &
                       "(select group_concat(codproduto order by codproduto) from produtoopcaocombo p where p.idopcaocombo = o.idopcaocombo) " &
                       "from opcaocombo o where id_estabelecimento = @p0 and codcombo = @p1 order by sequencia", loja, base + 4)
        Assert.Equal(2, opcs.Rows.Count)
        ' The department option takes the department's name rather than "SABOR", minimum 1 and
        ' maximum 2 from qtdeMinima and quantidade, and valorTotal 5.
        Assert.Equal({0, CInt(dc), "PIZZAS " & base, 1, 2, 1, 5D, CSByte(1), CSByte(1), (base + 1) & "," & (base + 2)}, opcs.Rows(0).ItemArray)
        ' A null department becomes 0 and an empty name, and the fixed product is the option's
        ' only product; cobrarprecoproduto 'N' gives valorprod 0.
        Assert.Equal({base + 3, 0, "", 1, 1, 2, 0D, CSByte(0), CSByte(0), CStr(base + 3)}, opcs.Rows(1).ItemArray)

        Dim f2 = abrir("TabCombos")
        Assert.True(marcado(f2, "dgvCombos", base + 4))
        Assert.False(marcado(f2, "dgvCombos", base + 5))
    End Sub

    <Fact>
    Public Sub ObservacoesComSeusVinculos()
        Dim d = seedDepto(base Mod 900 + 40, "MASSAS " & base)
        seedProduto(base + 1, "LASANHA", d, "VENDA")
        ' Each array is codigo, descricao, valor, nivel, codGrupoobservac; nivel 1 marks
        ' ADICIONAIS as a group, and QUEIJO EXTRA belongs to it.
        For Each o In {({base + 1, "ADICIONAIS", 0, 1, 0}), ({base + 2, "QUEIJO EXTRA", 3, 2, base + 1}), ({base + 3, "SEM CEBOLA", 0, 2, 0}), ({base + 4, "BEM PASSADO", 0, 2, 0})}
            ' o is an Object array, so it fills the ParamArray itself and becomes @p0 to @p4.
            Sql("taltatix", "insert into observac (codigo, descricao, valor, qtdeVinculoAoProduto, ProdutoEstoque, nivel, codGrupoobservac) values (@p0, @p1, @p2, 1, 0, @p3, @p4)", o)
        Next
        ' @p3 repeats base + 1 as the product code: notes base + 1 and base + 3 link to the
        ' department and the product, and base + 2 links only to the product.
        Sql("taltatix", "insert into obsdepto (codobs, coddepto) values (@p0, @p1), (@p2, @p1); insert into obsproduto (codobs, codproduto) values (@p0, @p3), (@p2, @p3), (@p4, @p3)", base + 1, d, base + 3, base + 1, base + 2)
        limpeza.Add("delete from observac where codigo between @p0 + 1 and @p0 + 4")
        limpeza.Add("delete from obsdepto where codobs between @p0 + 1 and @p0 + 4")
        limpeza.Add("delete from obsproduto where codobs between @p0 + 1 and @p0 + 4")

        Dim f = abrir("TaboBS")
        ' BEM PASSADO is left unchecked, so three notes are sent.
        clicar(f, "dgvObservac", base + 1, base + 2, base + 3)
        Assert.True(f.importSincObservacoes())

        Dim obs = Linhas("brilatra", "select codigo, descricao, valor, grupo, codgrupo from observac where id_estabelecimento = @p0 order by codigo", loja)
        Assert.Equal({base + 1, "ADICIONAIS", 0D, CSByte(1), 0}, obs.Rows(0).ItemArray)
        Assert.Equal({base + 2, "QUEIJO EXTRA", 3D, CSByte(0), base + 1}, obs.Rows(1).ItemArray)
        Assert.Equal(3, obs.Rows.Count)
        ' Links go with groups and with notes outside a group; a note inside a group is sent without them.
        Dim vinc = Linhas("brilatra", "select concat('D', codobs, ':', coddepto) from observacdepto where id_estabelecimento = @p0 union all " &
                       "select concat('P', codobs, ':', codproduto) from observacproduto where id_estabelecimento = @p0", loja)
        ' The expected links are sorted, as the union's order is not fixed; base + 2's product
        ' link is absent.
        Assert.Equal({"D" & (base + 1) & ":" & CInt(d), "D" & (base + 3) & ":" & CInt(d), "P" & (base + 1) & ":" & (base + 1), "P" & (base + 3) & ":" & (base + 1)},
                     vinc.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).OrderBy(Function(s) s).ToArray)

        Dim f2 = abrir("TaboBS")
        Assert.True(marcado(f2, "dgvObservac", base + 2))
        ' A note never sent comes back unchecked on reopening.
        Assert.False(marcado(f2, "dgvObservac", base + 4))
    End Sub
End Class
