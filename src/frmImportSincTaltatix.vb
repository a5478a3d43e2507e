' Lets the user choose local departments, products, combos and observations in grids and push them
' to modelBrilatra for the establishment in estabBrilatra.id_estabelecimento. Opening the form,
' and later selecting a tab, fills each grid from the local model classes and pre-checks the rows
' whose code in column 1 already exists on the modelBrilatra side. Products use two grids: the
' left shows the local catalogue minus whatever is in listProdBrilatra, the right shows
' listProdBrilatra, and btnAdd and btnDelete move items between them. Each sync button shows
' pnCarregando and starts a worker thread stored in tre. That thread builds modelBrilatra objects
' from the checked rows (for products, from listProdBrilatra), calls the library, and sends
' progress-bar and panel updates back through Me.Invoke.
Imports modelBrilatra

Public Class frmImportSincTaltatix
    ''' <summary>
    ''' Holds the most recently started sync thread. Each sync button overwrites it, and the Finally
    ''' block of every Sinc method calls Abort on whatever thread this field holds at that moment.
    ''' </summary>
    Dim tre As Threading.Thread
    ''' <summary>
    ''' The right-hand list. It is the DataSource of dgvProdutosBrilatra, and btnAdd and btnDelete
    ''' edit it directly.
    ''' </summary>
    Dim listProdBrilatra As List(Of modelBrilatra.produto)

    ''' <summary>
    ''' The bar has only two states: 5 when a sync starts and 100 when it reports success. The
    ''' buttons call this directly on the UI thread; the workers reach it through Me.Invoke.
    ''' </summary>
    Public Sub Carregando(ini As Boolean)
        If (ini) Then
            pbCarregando.Value = 5
        Else
            pbCarregando.Value = 100
        End If
    End Sub

    ''' <summary>
    ''' Each Sinc worker calls this through Me.Invoke on all three of its paths (success, False
    ''' result, exception), so the panel is hidden however the sync ends.
    ''' </summary>
    Sub FechaPainel()
        pnCarregando.Visible = False
    End Sub
    ''' <summary>
    ''' The order matters here. carregaDeptosCombo ends by calling carregaProdutosDepto, which
    ''' filters against listProdBrilatra. That list has to be loaded first, or the filter runs on a
    ''' null list and only an error box is shown.
    ''' </summary>
    Private Sub frmImportSincTaltatix_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        carregaProdutosBrilatra()
        carregaDeptosCombo()
        carregaDeptos()

    End Sub

    ''' <summary>
    ''' Shows the panel and sets the bar to 5 on the UI thread first, then runs SincDepto on a
    ''' separate thread so the form stays responsive while the library works.
    ''' </summary>
    Private Sub btnSincronizarDEptos_Click(sender As Object, e As EventArgs) Handles btnSincronizarDEptos.Click
        pnCarregando.Visible = True
        Carregando(True)
        tre = New Threading.Thread(AddressOf SincDepto)
        tre.Start()
    End Sub

    ''' <summary>
    ''' Same start sequence as the department button, running SincProd.
    ''' </summary>
    Private Sub btnExportarSincronizar_Click(sender As Object, e As EventArgs) Handles btnExportarSincronizar.Click
        pnCarregando.Visible = True
        Carregando(True)
        tre = New Threading.Thread(AddressOf SincProd)
        tre.Start()
    End Sub

    ''' <summary>
    ''' Same start sequence, running SincComb.
    ''' </summary>
    Private Sub btnSincronizarCombos_Click(sender As Object, e As EventArgs) Handles btnSincronizarCombos.Click
        pnCarregando.Visible = True
        Carregando(True)
        tre = New Threading.Thread(AddressOf SincComb)
        tre.Start()
    End Sub

    ''' <summary>
    ''' Same start sequence, running SincObs.
    ''' </summary>
    Private Sub btnSincronizarObs_Click(sender As Object, e As EventArgs) Handles btnSincronizarObs.Click
        pnCarregando.Visible = True
        Carregando(True)
        tre = New Threading.Thread(AddressOf SincObs)
        tre.Start()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. MsgBox blocks this thread, so on success the bar shows 100 while
    ''' the message is open and the panel is hidden only after the user dismisses it. On a False
    ''' result or an exception the bar is left at 5 and the panel closes after the message.
    ''' </summary>
    Sub SincDepto()
        Try
            If (importSincDeptos() = True) Then
                Me.Invoke(New Action(Sub()
                                         Carregando(False)
                                     End Sub))

                MsgBox("Departamentos importados com sucesso.", MsgBoxStyle.Information)
                Me.Invoke(New Action(Sub()
                                         FechaPainel()
                                     End Sub))
            Else
                MsgBox("Não foi possivel realizar a sincronização dos departamentos, motivo desconhecido", MsgBoxStyle.Exclamation)
                Me.Invoke(New Action(Sub()
                                         FechaPainel()
                                     End Sub))
            End If
        Catch ex As Exception
            MsgBox("Erro ao importar deptos. Detalhes " & ex.Message, MsgBoxStyle.Critical)
            Me.Invoke(New Action(Sub()
                                     FechaPainel()
                                 End Sub))
            ' The log entry is written only after the user has closed the message box and the
            ' panel has been hidden.
            insereLog("Erro ao importar deptos. Detalhes " & ex.Message)
            ' Returning from the Catch still runs the Finally block below.
            Return
        Finally
            ' Finally runs after success, after a False result and after the Return in the Catch,
            ' so Abort is reached on every outcome.
            tre.Abort()
        End Try
    End Sub

    ''' <summary>
    ''' Same shape as SincDepto. The exception message shown here carries two prefixes, for example
    ''' "Erro ao executar exportação/sincronização. Detalhes: Erro ao executar importSincProdutos.
    ''' Detalhes: ..." because importSincProdutos wraps its own errors first.
    ''' </summary>
    Sub SincProd()
        Try
            If (importSincProdutos() = True) Then
                Me.Invoke(New Action(Sub()
                                         Carregando(False)
                                     End Sub))
                MsgBox("Produtos sincronizados com sucesso.", MsgBoxStyle.Information)
                Me.Invoke(New Action(Sub()
                                         FechaPainel()
                                     End Sub))
            Else
                MsgBox("A operação não foi realizada.", MsgBoxStyle.Exclamation)
                Me.Invoke(New Action(Sub()
                                         FechaPainel()
                                     End Sub))
            End If
        Catch ex As Exception
            MsgBox("Erro ao executar exportação/sincronização. Detalhes: " & ex.Message, MsgBoxStyle.Critical)
            insereLog("Erro ao executar exportação/sincronização. Detalhes: " & ex.Message)
            Me.Invoke(New Action(Sub()
                                     FechaPainel()
                                 End Sub))
            Return
        Finally
            tre.Abort()
        End Try
    End Sub

    ''' <summary>
    ''' Same shape as SincDepto, around importSincCombos.
    ''' </summary>
    Sub SincComb()
        Try
            If (importSincCombos() = True) Then
                Me.Invoke(New Action(Sub()
                                         Carregando(False)
                                     End Sub))
                MsgBox("Combos sincronizadas com sucesso", MsgBoxStyle.Information)
                Me.Invoke(New Action(Sub()
                                         FechaPainel()
                                     End Sub))
            Else
                MsgBox("Sincronização de Combos não realizada, motivo desconhecido", MsgBoxStyle.Exclamation)
                Me.Invoke(New Action(Sub()
                                         FechaPainel()
                                     End Sub))
            End If
        Catch ex As Exception
            MsgBox("Erro ao realizar sincrnização das Combos. Detalhes: " & ex.Message, MsgBoxStyle.Critical)
            insereLog("Erro ao realizar sincrnização das Combos. Detalhes: " & ex.Message)
            Me.Invoke(New Action(Sub()
                                     FechaPainel()
                                 End Sub))
            Return
        Finally
            tre.Abort()
        End Try
    End Sub

    ''' <summary>
    ''' Same shape as SincDepto, around importSincObservacoes.
    ''' </summary>
    Sub SincObs()
        Try
            If (importSincObservacoes() = True) Then
                Me.Invoke(New Action(Sub()
                                         Carregando(False)
                                     End Sub))
                MsgBox("Observações sincronizadas com sucesso", MsgBoxStyle.Information)
                Me.Invoke(New Action(Sub()
                                         FechaPainel()
                                     End Sub))
            Else
                MsgBox("Sincronização de observações não realizada, motivo desconhecido", MsgBoxStyle.Exclamation)
                Me.Invoke(New Action(Sub()
                                         FechaPainel()
                                     End Sub))
            End If
        Catch ex As Exception
            MsgBox("Erro ao realizar sincrnização das observações. Detalhes: " & ex.Message, MsgBoxStyle.Critical)
            insereLog("Erro ao realizar sincrnização das observações. Detalhes: " & ex.Message)
            Me.Invoke(New Action(Sub()
                                     FechaPainel()
                                 End Sub))
            Return
        Finally
            tre.Abort()
        End Try
    End Sub

    ''' <summary>
    ''' Sends the whole listProdBrilatra, not just the checked rows; check marks in the right grid
    ''' only drive btnDelete. Entries are updated in place, so the list bound to dgvProdutosBrilatra
    ''' holds the refreshed data after a sync.
    ''' </summary>
    Function importSincProdutos() As Boolean
        Try
            ' Used only as the instance that calls importarSincronizarProdutos at the end; it is
            ' never filled.
            Dim prodi As New modelBrilatra.produto
            For Each p In listProdBrilatra
                Dim prod As New produto
                ' Entries whose code is not found locally are sent as they are. Entries added by
                ' btnAdd carry only CODIGO and NOME until this branch fills in the other fields.
                If (prod.selecionar(p.CODIGO)) Then
                    ' The establishment id is set only for matched entries; btnAdd never sets it.
                    p.ID_ESTABELECIMENTO = estabBrilatra.id_estabelecimento
                    p.CODIGO = prod.codigo
                    ' nomei wins whenever it has non-blank content. For example, nomei "  " falls
                    ' back to nome, while nomei "X-Burger" is used as it is.
                    p.NOME = IIf(prod.nomei.Trim.Length > 0, prod.nomei, prod.nome)
                    p.TIPO = prod.tipo
                    ' A blank or all-space department becomes 0; any other text is passed through
                    ' as it stands.
                    p.DEPART = IIf(prod.depart.Trim.Length = 0, 0, prod.depart)
                    p.MAIOR = prod.maior
                    p.DESCRIC = prod.descric
                    p.promocaowebdiasemana = prod.promocaowebdiasemana
                    p.PRODUTOWEBDIASEMANA = prod.PRODUTOWEBDIASEMANA
                    p.VENDAPORFRACAO = prod.vendaPorFracao
                    p.FINALIDADE = prod.finalidade
                    p.precoweb = prod.precoweb
                    p.PRECOWEBPROMOCAO = prod.precowebpromocao
                    p.PVENDA = prod.pvenda
                    p.PROMOCAO = prod.promocao
                    p.EPRECO = prod.precoEntrega
                    p.PPROMOENTREGA = prod.ppromoEntrega
                    p.PRECOBALCAO = prod.precoBalcao
                    p.PRECOPROMOCAOBALCAO = prod.precoPromocaoBalcao
                End If
            Next

            ' Exceptions are rewrapped with only the message text, so the caller sees a plain
            ' Exception without the original type or stack.
            Return prodi.importarSincronizarProdutos(estabBrilatra.id_estabelecimento, listProdBrilatra)
        Catch ex As Exception
            Throw New Exception("Erro ao executar importSincProdutos. Detalhes: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Column 0 of dgvDeptos is the check box and column 1 the local department code. Only checked
    ''' rows are collected, and an empty list is still passed to the library when nothing is
    ''' checked.
    ''' </summary>
    Function importSincDeptos() As Boolean
        Dim listDeptos As New List(Of modelBrilatra.depto)
        Dim dept As New modelBrilatra.depto

        Try
            For Each row As DataGridViewRow In dgvDeptos.Rows
                If (row.Cells(0).Value = True) Then
                    Dim deptWin As New depto
                    ' The return value of selecionar is not used. The codigo > 0 test below is
                    ' what decides whether the lookup produced a department.
                    deptWin.selecionar(row.Cells(1).Value)

                    If (deptWin.codigo > 0) Then
                        Dim deptPdk As New modelBrilatra.depto
                        With deptPdk
                            .ID_ESTABELECIMENTO = estabBrilatra.id_estabelecimento
                            .CODIGO = deptWin.codigo
                            .NOME = deptWin.nome
                            .SITUACAO = deptWin.situacao
                            ' An empty completa1und defaults to "N"; any other value is copied
                            ' unchanged.
                            .COMPLETA1UND = IIf(deptWin.completa1und = "", "N", deptWin.completa1und)
                            ' Every department sent from this form is marked "S" here, whatever
                            ' its local setting.
                            .DEPTOWEB = "S"
                            .deptosVinculados = deptWin.DeptosVinculados
                            listDeptos.Add(deptPdk)
                        End With
                    End If
                End If
            Next

            Return dept.importSincdeptos(listDeptos, estabBrilatra.id_estabelecimento)
        Catch ex As Exception
            Throw New Exception("Erro ao executar importSincDeptos. Detalhes: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' For each checked row of dgvCombos, loads the local product and its combo options and builds
    ''' one modelBrilatra.produto with combo = 1. That product holds one opcaocombo per option, and
    ''' each opcaocombo holds copies of the option's products. The whole list goes to
    ''' importSincProdComb in one call.
    ''' </summary>
    Function importSincCombos() As Boolean
        Dim prod As New modelBrilatra.produto
        Dim listProd As New List(Of modelBrilatra.produto)

        Try
            For Each row As DataGridViewRow In dgvCombos.Rows
                If (row.Cells(0).Value = True) Then
                    Dim cmbModel As New ComboModel
                    Dim prod2 As New produto
                    Dim opcCombo As New OpcaoComboModel
                    prod2.selecionar(row.Cells(1).Value)
                    cmbModel.produto = prod2
                    ' The options are looked up before the codigo > 0 test, so the lookup also
                    ' runs for rows whose product did not resolve; those rows are then dropped.
                    cmbModel.OpcaoCombo = opcCombo.selecionaOpcoesCombo(cmbModel.produto.codigo)

                    If (cmbModel.produto.codigo > 0) Then
                        Dim p As New modelBrilatra.produto

                        With p
                            .ID_ESTABELECIMENTO = estabBrilatra.id_estabelecimento
                            .CODIGO = cmbModel.produto.codigo
                            ' Same name and department rules as the product sync: non-blank nomei
                            ' beats nome, and a blank depart becomes 0.
                            .NOME = IIf(cmbModel.produto.nomei.Trim.Length > 0, cmbModel.produto.nomei, cmbModel.produto.nome)
                            .TIPO = cmbModel.produto.tipo
                            .DEPART = IIf(cmbModel.produto.depart.Trim.Length = 0, 0, cmbModel.produto.depart)
                            .MAIOR = cmbModel.produto.maior
                            .DESCRIC = cmbModel.produto.descric
                            .promocaowebdiasemana = cmbModel.produto.promocaowebdiasemana
                            .PRODUTOWEBDIASEMANA = cmbModel.produto.PRODUTOWEBDIASEMANA
                            .VENDAPORFRACAO = cmbModel.produto.vendaPorFracao
                            .FINALIDADE = cmbModel.produto.finalidade
                            .precoweb = cmbModel.produto.precoweb
                            .PRECOWEBPROMOCAO = cmbModel.produto.precowebpromocao
                            .PVENDA = cmbModel.produto.pvenda
                            .PROMOCAO = cmbModel.produto.promocao
                            .EPRECO = cmbModel.produto.precoEntrega
                            .PPROMOENTREGA = cmbModel.produto.ppromoEntrega
                            .PRECOBALCAO = cmbModel.produto.precoBalcao
                            .PRECOPROMOCAOBALCAO = cmbModel.produto.precoPromocaoBalcao
                            .combo = 1

                            For Each opc As OpcaoComboModel In cmbModel.OpcaoCombo
                                Dim opcPdkCombo As New modelBrilatra.opcaocombo
                                opcPdkCombo.id_estabelecimento = estabBrilatra.id_estabelecimento
                                opcPdkCombo.idproduto = opc.codProd
                                ' A blank or all-space codDepto is turned into 0 before
                                ' funcoes.mCint is applied.
                                opcPdkCombo.iddepto = funcoes.mCint(If(opc.codDepto.Trim = "", 0, opc.codDepto))
                                opcPdkCombo.nome = opc.nomeDepto
                                ' quantidadeMinima feeds quantidademin and quantidade feeds
                                ' quantidademax. Convert.ToInt32 throws on text that is not
                                ' numeric, which ends the whole combo sync through the Catch
                                ' below.
                                opcPdkCombo.quantidademin = Convert.ToInt32(opc.quantidadeMinima)
                                opcPdkCombo.quantidademax = Convert.ToInt32(opc.quantidade)
                                opcPdkCombo.sequencia = opc.sequencia
                                opcPdkCombo.valor = opc.valorTotal
                                opcPdkCombo.fracionado = False
                                ' Exactly "S" maps to 1; any other value, including "s" or blank,
                                ' maps to 0.
                                opcPdkCombo.valorProd = (If(opc.cobrarprecoproduto = "S", 1, 0))

                                ' A fresh list per option, so products of one option never leak
                                ' into another.
                                opcPdkCombo.produtos = New List(Of modelBrilatra.produtoOpcaoCombo)
                                For Each w In opc.produtos
                                    Dim ww As New modelBrilatra.produtoOpcaoCombo
                                    Dim p2 As New modelBrilatra.produto

                                    p2.ID_ESTABELECIMENTO = estabBrilatra.id_estabelecimento
                                    p2.CODIGO = w.codigo
                                    ' Each option product is copied with the same field mapping as
                                    ' the main product, including the nomei/nome and
                                    ' blank-department rules.
                                    p2.NOME = IIf(w.nomei.Trim.Length > 0, w.nomei, w.nome)
                                    p2.TIPO = w.tipo
                                    p2.DEPART = IIf(w.depart.Trim.Length = 0, 0, w.depart)
                                    p2.MAIOR = w.maior
                                    p2.DESCRIC = w.descric
                                    p2.promocaowebdiasemana = w.promocaowebdiasemana
                                    p2.PRODUTOWEBDIASEMANA = w.PRODUTOWEBDIASEMANA
                                    p2.VENDAPORFRACAO = w.vendaPorFracao
                                    p2.FINALIDADE = w.finalidade
                                    p2.precoweb = w.precoweb
                                    p2.PRECOWEBPROMOCAO = w.precowebpromocao
                                    p2.PVENDA = w.pvenda
                                    p2.PROMOCAO = w.promocao
                                    p2.EPRECO = w.precoEntrega
                                    p2.PPROMOENTREGA = w.ppromoEntrega
                                    p2.PRECOBALCAO = w.precoBalcao
                                    p2.PRECOPROMOCAOBALCAO = w.precoPromocaoBalcao

                                    ww.produto = p2
                                    opcPdkCombo.produtos.Add(ww)
                                Next

                                ' fracionado starts False above and becomes True if any option
                                ' product's VENDAPORFRACAO contains an uppercase "S". For example,
                                ' products with "N" and "S" give True, and products with only "N"
                                ' give False.
                                If (opcPdkCombo.produtos.Exists(Function(x) x.produto.VENDAPORFRACAO.Contains("S"))) Then
                                    opcPdkCombo.fracionado = True
                                End If

                                ' p.opcoescombo is never assigned in this form, so this relies on
                                ' the modelBrilatra.produto constructor having created the list.
                                p.opcoescombo.Add(opcPdkCombo)
                            Next
                        End With

                        listProd.Add(p)

                    End If
                End If
            Next

            Return prod.importSincProdComb(listProd, estabBrilatra.id_estabelecimento)

        Catch ex As Exception
            Throw New Exception("Erro ao executar importSincProdcomb.produto. Detalhes:  " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' For each checked row of dgvObservac, loads the local observation and maps it to
    ''' modelBrilatra.observac. Only groups, and observations with no group code, also get their
    ''' linked departments and products. The list is sent in one importSincObs call.
    ''' </summary>
    Function importSincObservacoes() As Boolean
        Dim listObs As New List(Of modelBrilatra.observac)
        Dim obs As New modelBrilatra.observac

        Try
            For Each row As DataGridViewRow In dgvObservac.Rows
                If (row.Cells(0).Value = True) Then
                    Dim observacWin As New observacao
                    observacWin.selecionar(row.Cells(1).Value)

                    If (observacWin.codigo > 0) Then
                        Dim observacPdk As New modelBrilatra.observac

                        With observacPdk
                            .ID_ESTABELECIMENTO = estabBrilatra.id_estabelecimento
                            .CODIGO = observacWin.codigo
                            .DESCRICAO = observacWin.descricao
                            .VALOR = observacWin.valor
                            .ProdutoEstoque = observacWin.produtoEstoque
                            .QtdeVinculoAoProduto = observacWin.QtdeVinculoAoProduto
                            ' nivel = 1 marks the observation as a group; every other level gives
                            ' False.
                            .Grupo = IIf(observacWin.nivel = 1, True, False)
                            .CodGrupo = observacWin.codGrupoObservac
                            ' Department and product links are gathered only for groups or for
                            ' observations whose CodGrupo is 0. Other observations are sent with
                            ' ListaDepto and ListaProd left unset.
                            If .Grupo OrElse .CodGrupo = 0 Then
                                observacWin.getDeptosVinculados()
                                ' When getDeptosVinculados leaves deptos as Nothing, ListaDepto is
                                ' not created at all, rather than being created empty.
                                If Not IsNothing(observacWin.deptos) Then
                                    .ListaDepto = New List(Of modelBrilatra.depto)
                                    For Each dep In observacWin.deptos
                                        Dim d As New modelBrilatra.depto

                                        d.ID_ESTABELECIMENTO = estabBrilatra.id_estabelecimento
                                        d.CODIGO = dep.codigo
                                        d.NOME = dep.nome
                                        d.SITUACAO = dep.situacao

                                        .ListaDepto.Add(d)
                                    Next
                                End If

                                Dim listProduto As List(Of modelBrilatra.produto)
                                listProduto = observacWin.getObsProduto()

                                .ListaProd = New List(Of modelBrilatra.produto)
                                For Each prodObs In listProduto
                                    Dim prod As New modelBrilatra.produto

                                    prod.ID_ESTABELECIMENTO = estabBrilatra.id_estabelecimento
                                    ' Only the establishment and product code are sent for each
                                    ' linked product; no other product fields are copied.
                                    prod.CODIGO = prodObs.CODIGO

                                    .ListaProd.Add(prod)
                                Next
                            End If
                        End With

                        listObs.Add(observacPdk)
                    End If
                End If
            Next

            Return obs.importSincObs(estabBrilatra.id_estabelecimento, listObs)
        Catch ex As Exception
            Throw New Exception("Erro ao executar importSincObservacoes. Detalhes:  " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Every change of the department combo reloads the left product grid for that department.
    ''' </summary>
    Private Sub cmbDepto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDepto.SelectedIndexChanged
        carregaProdutosDepto()
    End Sub

    Private Sub carregaProdutosDepto()
        Try
            Dim prod As New produto
            Dim listprod As List(Of produto)
            ' Left-pads the selected department code with spaces to three characters: code 7
            ' becomes "  7" and code 12 becomes " 12". This is the form passed to
            ' selecionarProdDepto.
            Dim num As String = Microsoft.VisualBasic.Right(Space(3) + CType(cmbDepto.SelectedItem, depto).codigo.ToString(), 3)

            If (num.Trim = "0") Then
                listprod = prod.selecionar("")
            Else
                listprod = prod.selecionarProdDepto(num)
            End If

            dgvProduto.AutoGenerateColumns = False
            ' Products already in listProdBrilatra are left out, so an item appears in only one of
            ' the two grids. btnAdd and btnDelete rely on this reload to move items across.
            dgvProduto.DataSource = listprod.Where(Function(x) Not listProdBrilatra.Exists(Function(y) y.CODIGO = x.codigo)).ToList
        Catch ex As Exception
            ' Errors are reported and logged, and the grid keeps whatever it showed before.
            MsgBox("Erro na função carregarProdutosDepto. Detalhes: " & ex.Message)
            insereLog("Erro na função carregarProdutosDepto. Detalhes: " & ex.Message)
            Return
        End Try
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If (TabControl1.SelectedTab.Equals(TabProduto)) Then
            carregaDeptosCombo()
        ElseIf (TabControl1.SelectedTab.Equals(tabDepto)) Then
            carregaDeptos()
        ElseIf (TabControl1.SelectedTab.Equals(TaboBS)) Then
            carregarObs()
        ElseIf (TabControl1.SelectedTab.Equals(TabCombos)) Then
            carregarCombos()
        End If
    End Sub

    ''' <summary>
    ''' Copies each ComboModel into a DataTable with only the product code and name, so the grid
    ''' binds to flat columns instead of the nested produto object. With AutoGenerateColumns off,
    ''' only grid columns whose DataPropertyName matches these column names show the values.
    ''' </summary>
    Private Sub carregarCombos()
        Try
            Dim cb As New ComboModel
            Dim listCombos As List(Of ComboModel)
            listCombos = cb.selecionar()

            dgvCombos.AutoGenerateColumns = False

            Dim dt As New DataTable
            Dim dc As DataColumn

            dc = New DataColumn
            dc.DataType = System.Type.GetType("System.Int32")
            dc.ColumnName = "produto.codigo"
            dt.Columns.Add(dc)

            dc = New DataColumn
            dc.DataType = System.Type.GetType("System.String")
            dc.ColumnName = "produto.nome"
            dt.Columns.Add(dc)

            Dim dr As DataRow
            For Each w In listCombos
                dr = dt.NewRow()
                dr("produto.codigo") = w.produto.codigo
                dr("produto.nome") = w.produto.nome
                dt.Rows.Add(dr)
            Next

            Dim dtv As New DataView(dt)
            dgvCombos.DataSource = dtv
            ' Pre-checking must come after binding, because it walks the rows the binding just
            ' created.
            selecionaCombosBrilatra()
        Catch ex As Exception
            MsgBox("Erro na função carregaCombos. Detalhes: " & ex.Message)
            insereLog("Erro na função carregaCombos. Detalhes: " & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Marks column 0 for every combo row whose code, parsed from column 1 with CDbl, equals a
    ''' CODIGO returned by selecionarTodos. It compares each row with each returned product, and it
    ''' only sets marks to True, never clears them.
    ''' </summary>
    Private Sub selecionaCombosBrilatra()
        Try
            Dim prodPdk As New modelBrilatra.produto
            Dim listProd As List(Of modelBrilatra.produto)

            listProd = prodPdk.selecionarTodos(estabBrilatra.id_estabelecimento, True, True)

            For i As Integer = 0 To dgvCombos.Rows.Count - 1
                For Each p In listProd
                    If (CDbl(dgvCombos.Rows(i).Cells(1).Value.ToString.Trim) = p.CODIGO) Then
                        dgvCombos.Rows(i).Cells(0).Value = True
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox("Erro na função selecionaCombosBrilatra. Detalhes:" & ex.Message)
            insereLog("Erro na função selecionaCombosBrilatra. Detalhes:" & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Binds the local departments to dgvDeptos, then pre-checks those already present for the
    ''' establishment.
    ''' </summary>
    Private Sub carregaDeptos()
        Try
            Dim depto As New depto
            Dim lista As List(Of depto)

            lista = depto.selecionar()
            dgvDeptos.AutoGenerateColumns = False
            dgvDeptos.DataSource = lista
            selecionadeptosBrilatra()
        Catch ex As Exception
            MsgBox("Erro na função carregaDeptos. Detalhes: " & ex.Message)
            insereLog("Erro na função carregaDeptos. Detalhes: " & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Only the departments returned by selecionar with "ATIVO" as the fourth argument are
    ''' pre-checked. A code in column 1 that is not numeric makes CDbl throw, which stops the
    ''' pre-check at that row with an error box.
    ''' </summary>
    Private Sub selecionadeptosBrilatra()
        Try
            Dim deptoPdk As New modelBrilatra.depto
            Dim listDeptoPdk As List(Of modelBrilatra.depto)

            listDeptoPdk = deptoPdk.selecionar(estabBrilatra.id_estabelecimento, "", "", "ATIVO", "")

            For i As Integer = 0 To dgvDeptos.Rows.Count - 1
                For Each p In listDeptoPdk
                    If (CDbl(dgvDeptos.Rows(i).Cells(1).Value.ToString.Trim) = p.CODIGO) Then
                        dgvDeptos.Rows(i).Cells(0).Value = True
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox("Erro na função selecionaDeptosBrilatra. Detalhes:" & ex.Message)
            insereLog("Erro na função selecionaDeptosBrilatra. Detalhes:" & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Appends a code-0 entry to the end of the local department list and selects it, so the left
    ''' grid starts with the whole catalogue. Setting DataSource and SelectedItem can raise
    ''' SelectedIndexChanged, so carregaProdutosDepto may run more than once here; the explicit call
    ''' at the end makes sure it runs at least once.
    ''' </summary>
    Private Sub carregaDeptosCombo()
        Try
            Dim depto As New depto
            Dim deptos As List(Of depto)

            deptos = depto.selecionar()
            deptos.Add(New depto With {
                       .codigo = 0,
                       .nome = "Todos os Departamentos"
                       })

            cmbDepto.DataSource = deptos
            cmbDepto.ValueMember = "codigo"
            cmbDepto.DisplayMember = "nome"
            ' Last is the code-0 entry appended just above.
            cmbDepto.SelectedItem = deptos.Last

            carregaProdutosDepto()
        Catch ex As Exception
            MsgBox("Erro na função carregaDeptosCombo. Detalhes: " & ex.Message)
            insereLog("Erro na função carregaDeptosCombo. Detalhes: " & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' The grid is bound to this same list instance, so Add and RemoveAll on listProdBrilatra show
    ''' up in the grid after it is rebound.
    ''' </summary>
    Private Sub carregaProdutosBrilatra()
        Try
            Dim prod As New modelBrilatra.produto

            listProdBrilatra = prod.selecionar(estabBrilatra.id_estabelecimento, "", "", False, 0, Nothing, True)
            dgvProdutosBrilatra.AutoGenerateColumns = False
            dgvProdutosBrilatra.DataSource = listProdBrilatra
        Catch ex As Exception
            MsgBox("Erro na função carregaProdutosBrilatra. Detalhes: " & ex.Message)
            insereLog("Erro na função carregaProdutosBrilatra. Detalhes: " & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the department filter with a text search over the whole local catalogue, while the
    ''' combo keeps showing its department. Items already in listProdBrilatra are still left out.
    ''' </summary>
    Private Sub txtPesquisar_TextChanged(sender As Object, e As EventArgs) Handles txtPesquisar.TextChanged
        Try
            Dim prod As New produto
            Dim listprod As List(Of produto)

            listprod = prod.selecionar(txtPesquisar.Text)
            dgvProduto.AutoGenerateColumns = False
            dgvProduto.DataSource = listprod.Where(Function(x) Not listProdBrilatra.Exists(Function(y) y.CODIGO = x.codigo)).ToList
        Catch ex As Exception
            MsgBox("Erro ao realizar pesquisa de produtos. Detalhes: " & ex.Message)
            insereLog("Erro ao realizar pesquisa de produtos. Detalhes: " & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Sets every right-grid row to the header box's state; unchecking the box clears all rows.
    ''' </summary>
    Private Sub ckSelecionaTodosBrilatra_CheckedChanged(sender As Object, e As EventArgs) Handles ckSelecionaTodosBrilatra.CheckedChanged
        For Each row As DataGridViewRow In dgvProdutosBrilatra.Rows
            row.Cells(0).Value = ckSelecionaTodosBrilatra.Checked
        Next
    End Sub

    ''' <summary>
    ''' Takes the codes of the checked rows in the left grid. Codes already present are skipped, so
    ''' listProdBrilatra holds no duplicates.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            ' Column 0 holds the check state and column 1 the local product code; only rows whose
            ' check value equals True are taken.
            Dim listaD = (From i As DataGridViewRow In dgvProduto.Rows
                        Where i.Cells(0).Value = True
                        Select i.Cells(1).Value).ToList

            For Each w In listaD
                If Not listProdBrilatra.Exists(Function(x) x.CODIGO = w) Then
                    Dim prod As New produto
                    ' Only code and name are copied into the new entry; the other fields are
                    ' filled when the product sync matches the code again.
                    prod.selecionar(w)
                    Dim prodDTo As New modelBrilatra.produto

                    prodDTo.CODIGO = prod.codigo
                    prodDTo.NOME = prod.nome

                    listProdBrilatra.Add(prodDTo)
                End If
            Next

            ' List(Of T) raises no change notifications, and assigning the same instance again
            ' would be ignored. Clearing DataSource first forces the grid to rebuild its rows from
            ' the updated list.
            dgvProdutosBrilatra.DataSource = Nothing
            dgvProdutosBrilatra.DataSource = listProdBrilatra
            ' Reloading the left grid for the current department removes the items just added,
            ' because its filter excludes every code now in listProdBrilatra.
            carregaProdutosDepto()
        Catch ex As Exception
            MsgBox("Erro ao adicionar produtos. Detalhes:" & ex.Message)
            insereLog("Erro ao adicionar produtos. Detalhes:" & ex.Message)
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Clicking the check cell flips its value directly, so the row's state is updated as soon as
    ''' the box is clicked.
    ''' </summary>
    Private Sub dgvProduto_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProduto.CellContentClick
        If e.ColumnIndex = 0 Then dgvProduto.Rows(e.RowIndex).Cells(0).Value = Not dgvProduto.Rows(e.RowIndex).Cells(0).Value
    End Sub

    ''' <summary>
    ''' Applies the header box's state to every row currently shown in the left grid.
    ''' </summary>
    Private Sub ckSelecionaTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ckSelecionaTodos.CheckedChanged
        For Each row As DataGridViewRow In dgvProduto.Rows
            row.Cells(0).Value = ckSelecionaTodos.Checked
        Next
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            ' Collects the codes of checked rows in the right grid. When a search filter is
            ' active, only the filtered rows are visible and can be picked.
            Dim listaD = (From i As DataGridViewRow In dgvProdutosBrilatra.Rows
                        Where i.Cells(0).Value = True
                        Select i.Cells(1).Value).ToList

            For Each w In listaD
                ' RemoveAll drops every entry with that code, not just the first.
                listProdBrilatra.RemoveAll(Function(x) x.CODIGO = w)
            Next

            ' After rebinding, the grid shows the full list even if txtPesquisaBrilatra still
            ' holds search text.
            dgvProdutosBrilatra.DataSource = Nothing
            dgvProdutosBrilatra.DataSource = listProdBrilatra
            ' The removed items reappear in the left grid if they belong to the selected
            ' department.
            carregaProdutosDepto()
        Catch ex As Exception
            MsgBox("Erro ao deletar produtos. Detalhes: " & ex.Message)
            insereLog("Erro ao deletar produtos. Detalhes: " & ex.Message)
            Return
        End Try

    End Sub

    Private Sub dgvProdutosBrilatra_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProdutosBrilatra.CellContentClick
        If e.ColumnIndex = 0 Then dgvProdutosBrilatra.Rows(e.RowIndex).Cells(0).Value = Not dgvProdutosBrilatra.Rows(e.RowIndex).Cells(0).Value
    End Sub

    ''' <summary>
    ''' Case-insensitive substring search over NOME, for example "piz" matches "Pizza Grande". Text
    ''' that is empty or only spaces shows the whole list again.
    ''' </summary>
    Private Sub txtPesquisaBrilatra_TextChanged(sender As Object, e As EventArgs) Handles txtPesquisaBrilatra.TextChanged
        Try
            dgvProdutosBrilatra.DataSource = Nothing

            If (txtPesquisaBrilatra.Text.Trim.Length > 0) Then
                ' The filtered result is a new list. Check marks set on it are read by btnDelete
                ' through the grid rows, and deletions are applied to listProdBrilatra itself.
                dgvProdutosBrilatra.DataSource = listProdBrilatra.Where(Function(x) InStr(x.NOME.ToUpper, txtPesquisaBrilatra.Text.ToUpper) > 0).ToList
            Else
                dgvProdutosBrilatra.DataSource = listProdBrilatra
            End If
        Catch ex As Exception
            MsgBox("Erro ao pesquisar produtos brilatra. Detalhes: " & ex.Message)
            insereLog("Erro ao pesquisar produtos brilatra. Detalhes: " & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Applies the header box's state to every department row; the next tab switch re-derives the
    ''' marks from the modelBrilatra side.
    ''' </summary>
    Private Sub ckallsDeptos_CheckedChanged(sender As Object, e As EventArgs) Handles ckallsDeptos.CheckedChanged
        For Each row As DataGridViewRow In dgvDeptos.Rows
            row.Cells(0).Value = ckallsDeptos.Checked
        Next
    End Sub

    ''' <summary>
    ''' Flips the department row's check cell on click, matching the toggle used in the other grids.
    ''' </summary>
    Private Sub dgvDeptos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDeptos.CellContentClick
        If e.ColumnIndex = 0 Then dgvDeptos.Rows(e.RowIndex).Cells(0).Value = Not dgvDeptos.Rows(e.RowIndex).Cells(0).Value
    End Sub

    ''' <summary>
    ''' Binds the local observations to dgvObservac, then pre-checks those already present for the
    ''' establishment.
    ''' </summary>
    Private Sub carregarObs()
        Try
            Dim obs As New observacao
            Dim lista As List(Of observacao)

            lista = obs.selecionar()
            dgvObservac.AutoGenerateColumns = False
            dgvObservac.DataSource = lista
            carregaObsBrilatra()
        Catch ex As Exception
            MsgBox("Erro na função carregaOBS. Detalhes: " & ex.Message)
            insereLog("Erro na função carregaOBS. Detalhes: " & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the department and combo pre-checks, this one compares column 1 with CODIGO without
    ''' converting through CDbl, relying on late-bound equality between the cell value and the code.
    ''' </summary>
    Private Sub carregaObsBrilatra()
        Try
            Dim obsPdk As New modelBrilatra.observac
            Dim listObsPdk As List(Of modelBrilatra.observac)

            listObsPdk = obsPdk.selecionar(estabBrilatra.id_estabelecimento, 0, 0, "", "")

            For i As Integer = 0 To dgvObservac.Rows.Count - 1
                For Each p In listObsPdk
                    If (dgvObservac.Rows(i).Cells(1).Value = p.CODIGO) Then
                        dgvObservac.Rows(i).Cells(0).Value = True
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox("Erro na função carregaObsBrilatra. Detalhes: " & ex.Message)
            insereLog("Erro na função carregaObsBrilatra. Detalhes: " & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Applies the header box's state to every observation row.
    ''' </summary>
    Private Sub ckAllsObs_CheckedChanged(sender As Object, e As EventArgs) Handles ckAllsObs.CheckedChanged
        For Each row As DataGridViewRow In dgvObservac.Rows
            row.Cells(0).Value = ckAllsObs.Checked
        Next
    End Sub

    ''' <summary>
    ''' Flips the observation row's check cell on click.
    ''' </summary>
    Private Sub dgvObservac_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvObservac.CellContentClick
        If e.ColumnIndex = 0 Then dgvObservac.Rows(e.RowIndex).Cells(0).Value = Not dgvObservac.Rows(e.RowIndex).Cells(0).Value
    End Sub

    ''' <summary>
    ''' Flips the combo row's check cell on click.
    ''' </summary>
    Private Sub dgvCombos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCombos.CellContentClick
        If e.ColumnIndex = 0 Then dgvCombos.Rows(e.RowIndex).Cells(0).Value = Not dgvCombos.Rows(e.RowIndex).Cells(0).Value
    End Sub

    ''' <summary>
    ''' Applies the header box's state to every combo row.
    ''' </summary>
    Private Sub ckallsCombo_CheckedChanged(sender As Object, e As EventArgs) Handles ckallsCombo.CheckedChanged
        For Each row As DataGridViewRow In dgvCombos.Rows
            row.Cells(0).Value = ckallsCombo.Checked
        Next
    End Sub
End Class
