''' <summary>
''' Through the program's own code: rejecting an order with a reason chosen in frmRejeicao, the
''' call-center tick and the customer's e-mail notice.
''' </summary>
Public Class ProgramTests
    ''' <summary>
    ''' One product code is shared by the taltatix product row, every store's platform product and
    ''' each order item, so that an imported order item matches the local product.
    ''' </summary>
    Private Const PRODUTO = 8801

    ''' <summary>
    ''' A Shared constructor runs once, before the class is first used. The product is written with
    ''' replace into, so running it again overwrites the row instead of adding a duplicate.
    ''' </summary>
    Shared Sub New()
        EscreverUdl()
        Sql("taltatix", "replace into produto (codigo, nome, depart, fiscal, finalidade, impresso, impresse, cozinha, cozinhe) values (@p0, 'X-SALADA', '  1', 'T01', 'VENDA', 'N', 'N', 'S', 'N')", PRODUTO)
    End Sub

    ''' <summary>A new store on the platform (taltatix, e-mail notice) with the product; its id.</summary>
    Private Shared Function novaLoja(taltatix As String, Optional avisar As String = "N") As Integer
        Dim id As Integer = Sql("brilatra", "insert into estabelecimento (nome, fone, situacao, taltatix, maquino_moventra, servidoremail, email, senhaemail, enviaremailnotificacaocliente, habilitaSSL) " &
                                 "values ('Loja Oito', '1130308888', 'ABERTO', @p0, 2, '127.0.0.1', 'loja8@example.com', 'segredo', @p1, 'N'); select last_insert_id()", taltatix, avisar)
        ' The platform product carries the same PRODUTO code under the new store, with combo 0.
        Sql("brilatra", "insert into produto (id_estabelecimento, codigo, nome, combo) values (@p0, @p1, 'X-SALADA', 0)", id, PRODUTO)
        Return id
    End Function

    ''' <summary>A pending order of one X-SALADA by a new customer with that e-mail.</summary>
    Private Shared Function novoPedido(loja As Integer, email As String) As Integer
        ' Each order gets a new customer, so the e-mail belongs to that order alone. An empty
        ' string means the customer has no address to notify.
        Dim cli = Sql("brilatra", "insert into cliente (nome, email, tel, ender, numero, bairro) values ('Cliente Oito', @p0, '1188880000', 'Rua Oito', '8', 'Centro'); select last_insert_id()", email)
        ' A payment form row is inserted on each call, and the order points at the new id.
        Dim forma = Sql("brilatra", "insert into formapagamento (idFormaTaltatix, nome) values ('01', 'Dinheiro'); select last_insert_id()")
        ' One item at 12 matches subtotal, total and payment of 12. statusImportacao is left out,
        ' so the later assertions that it is "S" show that the import set it.
        Dim cod As Integer = Sql("brilatra", "insert into pedido (id_estabelecimento, idcliente, idformapgto, data, endereco, numero, bairro, telefoneContato, subtotal, total, valorPgto) " &
                                  "values (@p0, @p1, @p2, now(), 'Rua Oito', '8', 'Centro', '1188880000', 12, 12, 12); select last_insert_id()", loja, cli, forma)
        Sql("brilatra", "insert into pedidoitem (codpedido, codigo, qtd, valor, total) values (@p0, @p1, 1, 12, 12)", cod, PRODUTO)
        Return cod
    End Function

    ''' <summary>
    ''' The store is loaded through the model's own SelecionaEstabelecimento. It is then set on the
    ''' module's shared estabBrilatra property through reflection, which is why the target is
    ''' Nothing.
    ''' </summary>
    Private Shared Sub usarLoja(id As Integer)
        Dim loja As New modelBrilatra.Estabelecimento
        loja.SelecionaEstabelecimento(id)
        Modulo.GetProperty("estabBrilatra").SetValue(Nothing, loja)
    End Sub

    <Fact>
    Public Sub RejeicaoComMotivoEscolhidoGravadaNoPedido()
        Dim id = novaLoja("N")
        ' This store gets two reasons, which are the list the rejection window should offer.
        Sql("brilatra", "insert into motivo (id_estabelecimento, descricao) values (@p0, 'Cliente ausente'), (@p0, 'Fora da área de entrega')", id)
        ' A reason is added under a second new store, so a list not filtered by store would show
        ' three entries.
        Sql("brilatra", "insert into motivo (id_estabelecimento, descricao) values (@p0, 'Motivo de outra loja')", novaLoja("N"))
        Dim cod = novoPedido(id, "")
        usarLoja(id)
        ' The order is loaded the way the manager loads it, through selecionarPedidoGerenciador on
        ' the order number.
        Dim pedido As New modelBrilatra.pedido(Nothing)
        pedido.selecionarPedidoGerenciador(cod)
        ' The query joins autorizacaoLoja and msgAutorizacao_rejeicao with "|". A result of "|"
        ' therefore means both columns hold empty strings, because MySQL concat gives NULL if
        ' either column is NULL.
        Dim autorizacao = Function() Sql("brilatra", "select concat(autorizacaoLoja, '|', msgAutorizacao_rejeicao) from pedido where codpedido=@p0", cod)
        ' A button is looked up by its member name and clicked through PerformClick, which runs
        ' its Click handler.
        Dim clicar = Sub(f As Form, botao As String) CType(Membro(f, botao), Button).PerformClick()
        Dim oferecidos As String() = {}
        Dim aposFechar As String = Nothing

        ' The first reason window is closed without confirming, the second confirms a reason picked from the list.
        Dim msgs = ComDialogos(Sub() Call New GerenciadorBrilatra.frmAutorizacaoPedido(pedido).ShowDialog(),
                               Sub(f)
                                   ' The first click on reject opens frmRejeicao while aposFechar
                                   ' is still Nothing, so that window is closed. The order is then
                                   ' read, and the second click finds aposFechar set, so a reason
                                   ' is confirmed.
                                   If Not TypeOf f Is GerenciadorBrilatra.frmRejeicao Then
                                       clicar(f, "btnRejeitar")
                                       aposFechar = autorizacao()
                                       clicar(f, "btnRejeitar")
                                   ElseIf aposFechar Is Nothing Then
                                       f.Close()
                                   Else
                                       ' The reason list is read before selecting, so the
                                       ' assertion sees exactly what the window offered.
                                       Dim cbo As ComboBox = Membro(f, "cboMotivo")
                                       oferecidos = cbo.Items.Cast(Of String).ToArray
                                       ' The reason is chosen by its text, so the test does not
                                       ' depend on its position in the list.
                                       cbo.SelectedIndex = cbo.Items.IndexOf("Fora da área de entrega")
                                       clicar(f, "btnConfirmar")
                                   End If
                               End Sub)

        ' Only this store's two reasons are offered, in the order they were inserted.
        Assert.Equal({"Cliente ausente", "Fora da área de entrega"}, oferecidos)
        ' Closing the reason window without confirming left both columns empty.
        Assert.Equal("|", aposFechar)
        ' Exactly one message box names the missing reason, and it comes from the window closed
        ' without a choice.
        Assert.Single(msgs, Function(m) m.Contains("Motivo não informado"))
        ' autorizacaoLoja becomes "N" and the rejection message is the chosen reason's text.
        Assert.Equal("N|Fora da área de entrega", autorizacao())
    End Sub

    <Fact>
    Public Sub TickCallCenterTrazPedidoPendenteParaEntrega()
        ' The store is made with taltatix "S" and keeps the default "N" for the e-mail notice.
        Dim id = novaLoja("S")
        Dim cod = novoPedido(id, "")
        ' Call-center mode never loads the store itself: codloja is its id, as Form1_Load's first pass reads it.
        Modulo.GetProperty("estabBrilatra").SetValue(Nothing, New modelBrilatra.Estabelecimento)
        Modulo.GetField("codloja").SetValue(Nothing, id)
        ' Disposed at the end, or its timer would go on loading store codloja into estabBrilatra during later tests.
        Using frm As New GerenciadorBrilatra.frmPrincipal
            ' The tick handler is called directly with the form as sender, so the timer never has
            ' to fire.
            Chamar(frm, "TimerCallCenter_Tick", frm, EventArgs.Empty)

            ' The delivery row is keyed by the order number as text and by codloja equal to the
            ' platform store id.
            Assert.Equal(1L, Sql("taltatix", "select count(*) from entrega where numeropedidoDelivery=@p0 and codloja=@p1", cod.ToString, id))
            ' The stock movement line for the order's product carries maquino 2, taken from the
            ' store's maquino_moventra.
            Assert.Equal(1L, Sql("taltatix", "select count(*) from moventra m inner join entrega e on e.identrega=m.id_entrega where e.numeropedidoDelivery=@p0 and m.produto=@p1 and m.maquino=2", cod.ToString, PRODUTO))
            Assert.Equal("S", Sql("brilatra", "select statusImportacao from pedido where codpedido=@p0", cod))
            ' The tick leaves the call-center timer enabled for the next round.
            Assert.True(CType(Membro(frm, "TimerCallCenter"), Timer).Enabled)
        End Using
    End Sub

    ''' <summary>Answers SMTP on 127.0.0.1:587 (the port enviarEmailNotificacaoCliente uses) and keeps each session's lines.</summary>
    Private Class ServidorSmtp
        ''' <summary>
        ''' The listener is on loopback only. A second instance on port 587 in the same process
        ''' could not bind while this one listens.
        ''' </summary>
        Private ReadOnly escuta As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 587)
        ''' <summary>
        ''' The session list is written by the server thread and read by the test. Both sides lock
        ''' the list itself.
        ''' </summary>
        Public ReadOnly sessoes As New List(Of String)

        Public Sub New()
            escuta.Start()
            ' A background thread does not keep the process alive if Parar is never called.
            Dim t As New Threading.Thread(AddressOf atender) With {.IsBackground = True}
            t.Start()
        End Sub

        ''' <summary>
        ''' One client is served at a time. The next AcceptTcpClient waits until the current session
        ''' ends.
        ''' </summary>
        Private Sub atender()
            Try
                Do
                    ' SMTP lines end in CRLF. AutoFlush sends each reply at once, since the client
                    ' waits for a reply before its next command.
                    Using c = escuta.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s), w As New StreamWriter(s) With {.NewLine = vbCrLf, .AutoFlush = True}
                        Dim texto As New Text.StringBuilder
                        Dim dados = False
                        ' The client waits for this 220 greeting before its first command.
                        w.WriteLine("220 localhost")
                        Do
                            Dim linha = r.ReadLine()
                            ' ReadLine returns Nothing when the client closes the connection,
                            ' which ends the session.
                            If linha Is Nothing Then Exit Do
                            texto.AppendLine(linha)
                            ' In data mode every line, headers and body, is only recorded. A line
                            ' holding just "." ends the message and is answered with 250.
                            If dados Then
                                If linha = "." Then dados = False : w.WriteLine("250 OK")
                            ElseIf linha.ToUpper.StartsWith("DATA") Then
                                dados = True : w.WriteLine("354 OK")
                            ElseIf linha.ToUpper.StartsWith("QUIT") Then
                                w.WriteLine("221 OK") : Exit Do
                            Else
                                ' Any other command, such as EHLO, MAIL FROM or RCPT TO, is
                                ' accepted with 250, so the transcript keeps the addresses.
                                w.WriteLine("250 OK")
                            End If
                        Loop
                        ' The whole transcript of a session is added as one string, once the
                        ' session ends.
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
            ' Stopping the listener makes the blocked AcceptTcpClient throw, which ends atender
            ' through its Catch.
            escuta.Stop()
        End Sub
    End Class

    <Fact>
    Public Sub AvisoPorEmailSoParaLojaQuePede()
        ' The server listens before either import, so a notice cannot be sent before it is ready.
        Dim smtp As New ServidorSmtp
        Dim frm As New GerenciadorBrilatra.frmPrincipal
        Try
            Dim semAviso = novaLoja("N", "N")
            Dim codSem = novoPedido(semAviso, "sem.aviso@example.com")
            usarLoja(semAviso)
            Importar(frm)
            ' The order is imported even when its store sends no notice.
            Assert.Equal("S", Sql("brilatra", "select statusImportacao from pedido where codpedido=@p0", codSem))

            Dim comAviso = novaLoja("N", "S")
            novoPedido(comAviso, "com.aviso@example.com")
            usarLoja(comAviso)
            Importar(frm)

            ' The wait gives the server thread time to finish and record the session before it is
            ' read.
            Threading.Thread.Sleep(500)
            Dim sessoes As String()
            SyncLock smtp.sessoes
                sessoes = smtp.sessoes.ToArray
            End SyncLock
            ' Exactly one session is expected, which shows the store without notices sent nothing.
            Dim sessao = Assert.Single(sessoes)
            ' The recipient is the customer's e-mail, and the sender is the e-mail field of the
            ' store row.
            Assert.Contains("RCPT TO:<com.aviso@example.com>", sessao)
            Assert.Contains("MAIL FROM:<loja8@example.com>", sessao)
            Assert.Contains("Subject: Recebemos o seu pedido", sessao)
        Finally
            ' Finally frees port 587 and the form even when an assertion throws, so a later run
            ' can bind again.
            smtp.Parar()
            frm.Dispose()
        End Try
    End Sub
End Class
