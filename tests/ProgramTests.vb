''' <summary>
''' Issue 8, through the program's own code: rejecting an order with a reason chosen in frmRejeicao
''' (job 4), the call-center tick (job 14) and the customer's e-mail notice (job 3).
''' </summary>
Public Class ProgramTests
    Private Shared ReadOnly programa As Reflection.Assembly = GetType(GerenciadorBrilatra.frmPrincipal).Assembly
    Private Shared ReadOnly modulo As Type = programa.GetType("GerenciadorBrilatra.moduloGerenciador")
    Private Const PRODUTO = 8801
    Private Const todos = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance

    Shared Sub New()
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(programa.Location), "TALTATIX.UDL"),
                          "[oledb]" & vbCrLf & "Provider=SQLOLEDB.1;Initial Catalog=taltatix;Data Source=127.0.0.1" & vbCrLf)
        exec("taltatix", "replace into produto (codigo, nome, depart, fiscal, finalidade, impresso, impresse, cozinha, cozinhe) values (@p0, 'X-SALADA', '  1', 'T01', 'VENDA', 'N', 'N', 'S', 'N')", PRODUTO)
    End Sub

    Private Shared Function exec(banco As String, sql As String, ParamArray p() As Object) As Object
        Using cn As New MySqlConnector.MySqlConnection("server=127.0.0.1;port=3306;user id=brilatra;password=brilatra;database=" & banco)
            cn.Open()
            Dim cmd As New MySqlConnector.MySqlCommand(sql, cn)
            For i = 0 To p.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, p(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A new store on the platform (taltatix, e-mail notice) with the product; its id.</summary>
    Private Shared Function novaLoja(taltatix As String, Optional avisar As String = "N") As Integer
        Dim id As Integer = exec("brilatra", "insert into estabelecimento (nome, fone, situacao, taltatix, maquino_moventra, servidoremail, email, senhaemail, enviaremailnotificacaocliente, habilitaSSL) " &
                                 "values ('Loja Oito', '1130308888', 'ABERTO', @p0, 2, '127.0.0.1', 'loja8@example.com', 'segredo', @p1, 'N'); select last_insert_id()", taltatix, avisar)
        exec("brilatra", "insert into produto (id_estabelecimento, codigo, nome, combo) values (@p0, @p1, 'X-SALADA', 0)", id, PRODUTO)
        Return id
    End Function

    ''' <summary>A pending order of one X-SALADA by a new customer with that e-mail.</summary>
    Private Shared Function novoPedido(loja As Integer, email As String) As Integer
        Dim cli = exec("brilatra", "insert into cliente (nome, email, tel, ender, numero, bairro) values ('Cliente Oito', @p0, '1188880000', 'Rua Oito', '8', 'Centro'); select last_insert_id()", email)
        Dim forma = exec("brilatra", "insert into formapagamento (idFormaTaltatix, nome) values ('01', 'Dinheiro'); select last_insert_id()")
        Dim cod As Integer = exec("brilatra", "insert into pedido (id_estabelecimento, idcliente, idformapgto, data, endereco, numero, bairro, telefoneContato, subtotal, total, valorPgto) " &
                                  "values (@p0, @p1, @p2, now(), 'Rua Oito', '8', 'Centro', '1188880000', 12, 12, 12); select last_insert_id()", loja, cli, forma)
        exec("brilatra", "insert into pedidoitem (codpedido, codigo, qtd, valor, total) values (@p0, @p1, 1, 12, 12)", cod, PRODUTO)
        Return cod
    End Function

    Private Shared Sub usarLoja(id As Integer)
        Dim loja As New modelBrilatra.Estabelecimento
        loja.SelecionaEstabelecimento(id)
        modulo.GetProperty("estabBrilatra").SetValue(Nothing, loja)
    End Sub

    Private Shared Function controle(alvo As Object, nome As String) As Object
        Return alvo.GetType.GetProperty(nome, todos).GetValue(alvo)
    End Function

    Private Shared Function chamar(alvo As Object, metodo As String, ParamArray args() As Object) As Object
        Return alvo.GetType.GetMethod(metodo, todos).Invoke(alvo, args)
    End Function

    ''' <summary>
    ''' Runs acao while a timer on this thread answers each message box Yes (its texts are returned)
    ''' and hands every other newly topmost modal window to passo, as the operator would.
    ''' </summary>
    Private Shared Function comDialogos(acao As Action, passo As Action(Of Form)) As List(Of String)
        Dim textos As New List(Of String)
        Dim tratado As Form = Nothing
        Dim relogio As New Timer With {.Interval = 300}
        AddHandler relogio.Tick,
            Sub()
                Dim topo = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso f.Modal)
                If topo Is Nothing OrElse topo Is tratado Then Return
                tratado = topo
                If topo.GetType.Name.Contains("MessageBox") Then
                    textos.Add(String.Join("|", topo.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                               Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) c.GetValue(topo))))
                    topo.DialogResult = DialogResult.Yes
                Else
                    topo.BeginInvoke(Sub() passo(topo))
                End If
            End Sub
        relogio.Start()
        Try
            acao()
        Finally
            relogio.Stop()
        End Try
        Return textos
    End Function

    <Fact>
    Public Sub RejeicaoComMotivoEscolhidoGravadaNoPedido()
        Dim id = novaLoja("N")
        exec("brilatra", "insert into motivo (id_estabelecimento, descricao) values (@p0, 'Cliente ausente'), (@p0, 'Fora da área de entrega')", id)
        exec("brilatra", "insert into motivo (id_estabelecimento, descricao) values (@p0, 'Motivo de outra loja')", novaLoja("N"))
        Dim cod = novoPedido(id, "")
        usarLoja(id)
        Dim pedido As New modelBrilatra.pedido(Nothing)
        pedido.selecionarPedidoGerenciador(cod)
        Dim autorizacao = Function() exec("brilatra", "select concat(autorizacaoLoja, '|', msgAutorizacao_rejeicao) from pedido where codpedido=@p0", cod)
        Dim clicar = Sub(f As Form, botao As String) CType(controle(f, botao), Button).PerformClick()
        Dim oferecidos As String() = {}
        Dim visitas As Integer = 0
        Dim aposFechar As String = Nothing

        ' The first reason window is closed without confirming, the second confirms a reason picked from the list.
        Dim msgs = comDialogos(Sub() Call New GerenciadorBrilatra.frmAutorizacaoPedido(pedido).ShowDialog(),
                               Sub(f)
                                   If Not TypeOf f Is GerenciadorBrilatra.frmRejeicao Then
                                       visitas += 1
                                       If visitas = 2 Then aposFechar = autorizacao()
                                       clicar(f, "btnRejeitar")
                                   ElseIf visitas = 1 Then
                                       f.Close()
                                   Else
                                       Dim cbo As ComboBox = controle(f, "cboMotivo")
                                       oferecidos = cbo.Items.Cast(Of String).ToArray
                                       cbo.SelectedIndex = cbo.Items.IndexOf("Fora da área de entrega")
                                       clicar(f, "btnConfirmar")
                                   End If
                               End Sub)

        Assert.Equal({"Cliente ausente", "Fora da área de entrega"}, oferecidos)
        Assert.Equal("|", aposFechar)
        Assert.Single(msgs, Function(m) m.Contains("Motivo não informado"))
        Assert.Equal("N|Fora da área de entrega", autorizacao())
    End Sub

    <Fact>
    Public Sub TickCallCenterTrazPedidoPendenteParaEntrega()
        Dim id = novaLoja("S")
        Dim cod = novoPedido(id, "")
        ' Call-center mode never loads the store itself: codloja is its id, as Form1_Load's first pass reads it.
        modulo.GetProperty("estabBrilatra").SetValue(Nothing, New modelBrilatra.Estabelecimento)
        modulo.GetField("codloja").SetValue(Nothing, id)
        Dim frm As New GerenciadorBrilatra.frmPrincipal

        chamar(frm, "TimerCallCenter_Tick", frm, EventArgs.Empty)

        Assert.Equal(1L, exec("taltatix", "select count(*) from entrega where numeropedidoDelivery=@p0 and codloja=@p1", cod.ToString, id))
        Assert.Equal(1L, exec("taltatix", "select count(*) from moventra m inner join entrega e on e.identrega=m.id_entrega where e.numeropedidoDelivery=@p0 and m.produto=@p1 and m.maquino=2", cod.ToString, PRODUTO))
        Assert.Equal("S", exec("brilatra", "select statusImportacao from pedido where codpedido=@p0", cod))
        Assert.True(CType(controle(frm, "TimerCallCenter"), Timer).Enabled)
    End Sub

    ''' <summary>Answers SMTP on 127.0.0.1:587 (the port enviarEmailNotificaoCliente uses) and keeps each session's lines.</summary>
    Private Class ServidorSmtp
        Private ReadOnly escuta As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 587)
        Public ReadOnly sessoes As New List(Of String)

        Public Sub New()
            escuta.Start()
            Dim t As New Threading.Thread(AddressOf atender) With {.IsBackground = True}
            t.Start()
        End Sub

        Private Sub atender()
            Try
                Do
                    Using c = escuta.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s), w As New StreamWriter(s) With {.NewLine = vbCrLf, .AutoFlush = True}
                        Dim texto As New Text.StringBuilder
                        Dim dados = False
                        w.WriteLine("220 localhost")
                        Do
                            Dim linha = r.ReadLine()
                            If linha Is Nothing Then Exit Do
                            texto.AppendLine(linha)
                            If dados Then
                                If linha = "." Then dados = False : w.WriteLine("250 OK")
                            ElseIf linha.ToUpper.StartsWith("DATA") Then
                                dados = True : w.WriteLine("354 OK")
                            ElseIf linha.ToUpper.StartsWith("QUIT") Then
                                w.WriteLine("221 OK") : Exit Do
                            Else
                                w.WriteLine("250 OK")
                            End If
                        Loop
                        SyncLock sessoes
                            sessoes.Add(texto.ToString)
                        End SyncLock
                    End Using
                Loop
            Catch
                ' Parar closes the listener.
            End Try
        End Sub

        Public Sub Parar()
            escuta.Stop()
        End Sub
    End Class

    ''' <summary>pedidoImportacao on its own thread, as TimerImportarPedido starts it.</summary>
    Private Shared Sub importar(frm As GerenciadorBrilatra.frmPrincipal)
        Dim t As New Threading.Thread(Sub() chamar(frm, "pedidoImportacao"))
        frm.GetType.GetField("threadEnvioPedido", todos).SetValue(frm, t)
        t.Start()
        t.Join()
    End Sub

    <Fact>
    Public Sub AvisoPorEmailSoParaLojaQuePede()
        Dim smtp As New ServidorSmtp
        Try
            Dim frm As New GerenciadorBrilatra.frmPrincipal
            Dim semAviso = novaLoja("N", "N")
            Dim codSem = novoPedido(semAviso, "sem.aviso@example.com")
            usarLoja(semAviso)
            importar(frm)
            Assert.Equal("S", exec("brilatra", "select statusImportacao from pedido where codpedido=@p0", codSem))

            Dim comAviso = novaLoja("N", "S")
            novoPedido(comAviso, "com.aviso@example.com")
            usarLoja(comAviso)
            importar(frm)

            Threading.Thread.Sleep(500)
            Dim sessoes As String()
            SyncLock smtp.sessoes
                sessoes = smtp.sessoes.ToArray
            End SyncLock
            Dim sessao = Assert.Single(sessoes)
            Assert.Contains("RCPT TO:<com.aviso@example.com>", sessao)
            Assert.Contains("MAIL FROM:<loja8@example.com>", sessao)
            Assert.Contains("Subject: Recebemos o seu pedido", sessao)
        Finally
            smtp.Parar()
        End Try
    End Sub
End Class
