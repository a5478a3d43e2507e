' Main window of a delivery-order manager. At startup it reads configGerenciador.txt, registers
' itself to start with Windows, loads the store and binds it to this machine's MAC address, then
' starts timers. TimerMovimento reloads the store and turns TimerImportarPedido on or off
' depending on whether the store is open. Each import tick starts a worker thread
' (pedidoImportacao) that fetches pending orders, marks or imports them, rings a bell, prints
' delivery slips, sends e-mails and queues the orders in listPedidoAdicionar; the UI thread drains
' that queue into ControlPedido panels. In call-center mode those two timers stay off and
' TimerCallCenter polls deliveries instead, while the search panel and MDI child forms show stored
' orders.
Imports System.Data.SqlClient
Imports System.IO
Imports utilitarios.gerenciadorImpressao

''' <summary>
''' Acts as the MDI parent for the order detail forms, which are opened as its children over
''' PnlDadosPedidos. Its lifetime ends only through the End statements, because closing the window
''' is cancelled.
''' </summary>
Public Class frmPrincipal
    ''' <summary>
    ''' True while an import worker is running: the worker sets it on entry and its Finally block
    ''' clears it. The tick reads it to avoid starting a second worker, and verificaStatusLoja reads
    ''' it before re-enabling the import timer.
    ''' </summary>
    Dim executandoImportacao As Boolean
    ''' <summary>
    ''' Set to True only by selecionaEstabelecimento, once a store whose taltatix value is "S" has a
    ''' codloja above zero. PctboxExportacao_Click opens the sync login only while this is True.
    ''' </summary>
    Dim sincronizacao As Boolean = False
    ''' <summary>
    ''' Holds the most recent frmConsultaPedido child created by the frmConsultaPedido function.
    ''' That function closes it before opening a replacement.
    ''' </summary>
    Dim frmConsultapedidos As frmConsultaPedido
    ''' <summary>
    ''' Overwritten by every tick that starts a worker, so it refers only to the newest worker
    ''' thread.
    ''' </summary>
    Dim threadEnvioPedido As Threading.Thread
    Dim threadAdicionaComponente As Threading.Thread
    ''' <summary>
    ''' Filled by pedidoImportacao on the worker thread and drained by adicionaComponentePedido on
    ''' the UI thread at each import tick, both under SyncLock on the list.
    ''' </summary>
    Dim listPedidoAdicionar As New List(Of modelBrilatra.pedido)
    Dim listPedidoAceitar As New List(Of modelBrilatra.pedido)

    ''' <summary>
    ''' Called once for each order added, just before ShowBalloonTip. This ensures the tray icon
    ''' always carries the new-order title, text and warning icon.
    ''' </summary>
    Private Sub SetBalloonTip()
        NotifyIcon1.BalloonTipTitle = "PEDIDO RECEBIDO!!!!"
        NotifyIcon1.BalloonTipText = "Tem pedido NOVO precisando de atenção."
        NotifyIcon1.BalloonTipIcon = ToolTipIcon.Warning

    End Sub
    ''' <summary>
    ''' Runs every timer interval. It starts at most one worker at a time and then, on this same
    ''' thread, shows whatever earlier workers have queued. The new worker runs concurrently, so the
    ''' orders it fetches normally appear on a later tick.
    ''' </summary>
    Private Sub TimerImportarPedido_Tick(sender As Object, e As EventArgs) Handles TimerImportarPedido.Tick
        'Fluxo importar pedidos online
        If executandoImportacao = False Then
            ' The import runs on a separate thread so that network calls, dialogs, printing and
            ' e-mail do not block the window during the tick.
            threadEnvioPedido = New Threading.Thread(AddressOf pedidoImportacao)
            threadEnvioPedido.Start()
        End If

        ' Called whether or not a worker was started. Orders queued by a worker that finished
        ' between ticks therefore appear on the next tick.
        adicionaComponentePedido()

    End Sub
    ''' <summary>
    ''' Worker body. It fetches the store's pending orders. When authorization is on, it shows one
    ''' authorization dialog per order. It then either imports the whole batch at once (taltatix
    ''' "S") or updates each order's import status one by one. Successful orders ring the bell, are
    ''' printed and are queued for display. If every step succeeds, the customer e-mails go out
    ''' last. Any exception ends the pass with a log line.
    ''' </summary>
    Private Sub pedidoImportacao()
        ' Set when the worker starts; the Finally block below resets it on every exit path,
        ' including thrown exceptions.
        executandoImportacao = True
        Try


            ' This instance is only the object used for the query; its result list is a separate
            ' set of orders.
            Dim pedidoPdk As New modelBrilatra.pedido(estabBrilatra)
            Dim listPedido As New List(Of modelBrilatra.pedido)
            Try
                ' If this query fails, the failure is only logged and listPedido stays the empty
                ' list created above. Count is then 0 and the whole pass does nothing else.
                listPedido = pedidoPdk.consultaImportaPedidosImportacao(estabBrilatra)
            Catch ex As Exception
                insereLog("erro função obter listpedido: " & ex.Message)
            End Try
            If listPedido.Count > 0 Then
                ' Each dialog is marshalled to the UI thread with Invoke, and the worker waits
                ' until it closes. With three orders, the operator sees three dialogs one after
                ' another. The dialog result is not read here, so the import continues for every
                ' order afterwards.
                If estabBrilatra.autorizacaopedido = True Then
                    For Each pedido As modelBrilatra.pedido In listPedido
                        Dim frmautorizacao As New frmAutorizacaoPedido(pedido)
                        'Pedido com autorização de entrada pela loja
                        Invoke(New MethodInvoker(Sub()
                                                     frmautorizacao.ShowDialog()

                                                 End Sub))


                    Next
                End If

                ' Stores with taltatix "S" import the whole batch in one call. A failure throws
                ' before anything is queued or the bell rings.
                If estabBrilatra.taltatix.Trim.ToUpper = "S" Then

                    ' A new entrega is created for each pass; it receives the full list in a
                    ' single call.
                    Dim entrega As New entrega


                    ' All orders succeed or fail together. On True the whole list is queued for
                    ' display. On False the exception below skips the bell and the e-mails and
                    ' goes to the outer Catch.
                    If entrega.importarListaPedidosPDK(listPedido) Then
                        SyncLock listPedidoAdicionar
                            listPedidoAdicionar.AddRange(listPedido)
                        End SyncLock
                    Else
                        Throw New Exception("O gerenciador não conseguiu realizar a importação do pedido")
                    End If

                    'Importar para pdv
                    If File.Exists(funcoes.DiretorioAplicativo() & "\sino.wav") Then
                        ' Background mode returns at once, so the worker moves on while the bell
                        ' is still playing.
                        My.Computer.Audio.Play(funcoes.DiretorioAplicativo() & "\sino.wav",
                                                AudioPlayMode.Background)
                    Else
                        insereLog("Arquivo sino.wav não encontrado, entre em contao com o fornecedor.")
                    End If

                Else

                    'importar para o cliente baixar no sistema
                    For Each pedido In listPedido
                        ' The status is set on the in-memory order first;
                        ' atualizarPedidoImportacaoPedido then stores it.
                        pedido.statusImportacao = "S"
                        ' Each order is handled in list order. The first failed update throws,
                        ' which leaves the remaining orders unprocessed, while the orders before
                        ' it are already printed and queued.
                        If pedido.atualizarPedidoImportacaoPedido Then

                            'Executa sino com pedido recebido
                            If File.Exists(funcoes.DiretorioAplicativo() & "\sino.wav") Then
                                My.Computer.Audio.Play(funcoes.DiretorioAplicativo() & "\sino.wav",
                                                       AudioPlayMode.Background)
                            Else
                                insereLog("Arquivo sino.wav não encontrado, entre em contao com o fornecedor.")
                            End If

                            ' Both flags can be "S". The order then prints twice, and the second
                            ' copy carries the "2 Via" marker.
                            If estabBrilatra.imprimirComandoEntrega = "S" Then
                                imprimirComandoEntrega(pedido)
                            End If

                            If estabBrilatra.imprimir2ViaComandoEntrega = "S" Then
                                imprimirComandoEntrega(pedido, True)
                            End If

                            ' The lock guards against adicionaComponentePedido draining the queue
                            ' on the UI thread at the same moment.
                            SyncLock listPedidoAdicionar
                                listPedidoAdicionar.Add(pedido)
                            End SyncLock
                        Else
                            ' Thrown inside the loop. The outer Catch logs it, and the e-mail step
                            ' for this pass is skipped.
                            Throw New Exception("O gerenciador nao conseguiu atualizar o pedido")
                        End If
                    Next

                End If
                ' Reached only when no exception was thrown above. It covers every order in the
                ' list for both import paths. Each call catches its own errors, so one bad address
                ' does not stop the rest.
                If estabBrilatra.enviaremailnotificacaocliente = "S" Then listPedido.ForEach(AddressOf enviarEmailNotificacaoCliente)

            End If
        Catch ex As Exception
            ' Catches failures from the query handling, the authorization dialogs, the batch
            ' import and the per-order updates. The pass then ends with only this log line.
            insereLog("Erro função inserepedido: " & ex.Message)
        Finally
            executandoImportacao = False
            ' The worker ends itself: by now threadEnvioPedido may hold the thread of the next tick.
            Threading.Thread.CurrentThread.Abort()
        End Try


    End Sub
    ''' <summary>
    ''' Rotina Responsável para adicionar componentes ao form de pedidos;
    ''' </summary>
    Public Sub adicionaComponentePedido()
        ' Finished orders are collected here and removed after the loop, because removing from
        ' listPedidoAdicionar while For Each walks it would throw InvalidOperationException.
        SyncLock listPedidoAdicionar
            ' Runs on the UI thread, called from the import tick. The lock is held for the whole
            ' pass, so the worker waits on its SyncLock until every queued order has become a
            ' control.
            Dim listPedidosAdicionados As New List(Of modelBrilatra.pedido)
            For Each pedido In listPedidoAdicionar

                ' Each queued order becomes one ControlPedido, appended to the panel and scrolled
                ' into view, so the newest order is the one left visible.
                Dim component As New ControlPedido(pedido)
                FlpanelPedidos.Controls.Add(component)
                FlpanelPedidos.ScrollControlIntoView(component)
                ' Counts every control on the panel, including those loaded by the last search.
                ' For example, with 3 search results and 2 new orders, the label reads 4 and then
                ' 5.
                lblTotalPedidos.Text = "PEDIDOS: " & FlpanelPedidos.Controls.Count
                listPedidosAdicionados.Add(pedido)
            Next

            'Removendo itens da fila
            For Each adicionado In listPedidosAdicionados
                listPedidoAdicionar.Remove(adicionado)
                ' The balloon is configured and shown once per added order. Two orders arriving
                ' together therefore show it twice.
                SetBalloonTip()

                NotifyIcon1.Visible = True

                ' The timeout argument is 600000 ms, that is ten minutes.
                NotifyIcon1.ShowBalloonTip(600000)
            Next
        End SyncLock

    End Sub
    ''' <summary>
    ''' Sends the "order received" e-mail to the order's customer. Nothing is sent, and nothing is
    ''' logged, unless the store's server, e-mail and password are all non-blank. The port is fixed
    ''' at 587, and SSL is on only when habilitaSSL is exactly "S", which is case-sensitive. Every
    ''' error, such as an invalid customer address, is logged and swallowed, so the caller's ForEach
    ''' continues with the next order.
    ''' </summary>
    Private Sub enviarEmailNotificacaoCliente(pedido As modelBrilatra.pedido)
        Dim mail As New System.Net.Mail.MailMessage
        Dim smtp As New System.Net.Mail.SmtpClient

        Try
            ' Uses And, not AndAlso, so all three Trim calls are evaluated. A field that is
            ' Nothing throws, and the Catch below logs it.
            If estabBrilatra.servidoremail.Trim.Length > 0 And
           estabBrilatra.email.Trim.Length > 0 And
           estabBrilatra.senhaemail.Trim.Length > 0 Then
                smtp.Host = estabBrilatra.servidoremail '’’'smtp.gmail.com’ ‘nome do servidro e email
                ' é a porta que esse servidor trabalha 
                smtp.Port = 587 '‘em relação as portas (podem ser 25 ou a 587
                '‘é a parte que vai pedir nome de usuario e senha
                smtp.Credentials = New System.Net.NetworkCredential(estabBrilatra.email, estabBrilatra.senhaemail)
                'simplesmente habilita ssl ou nao
                smtp.EnableSsl = estabBrilatra.habilitaSSL.Equals("S")

                'nome do remetente, e-mail do sistem
                With mail
                    ' The sender is the store's own address, shown under the store name; the same
                    ' address is also repeated in the body.
                    .From = New System.Net.Mail.MailAddress(estabBrilatra.email, estabBrilatra.nome)
                    'email do cliente
                    .To.Add(pedido.cliente.email)
                    .Subject = "Recebemos o seu pedido "
                    .IsBodyHtml = False

                    ' Body layout: greeting with the customer name, a confirmation, the store
                    ' phone line only when fone is non-blank, the store e-mail, and a thank-you
                    ' line.
                    .Body = "Ola, " & pedido.cliente.nome & vbNewLine & vbNewLine &
                       "O seu pedido foi recebido com sucesso. " & vbNewLine &
                       "Qualquer dúvida entre em contato:" & vbNewLine
                    If estabBrilatra.fone.Trim.Length > 0 Then
                        .Body += "FONE: " & estabBrilatra.fone & vbNewLine
                    End If
                    .Body += "E-mail: " & estabBrilatra.email & vbNewLine & vbNewLine & vbNewLine
                    .Body += "Agradecemos a sua preferência."

                End With

                ' Send is synchronous and runs on the import worker, so each mail is finished
                ' before the next order's mail begins.
                smtp.Send(mail)
            End If

        Catch ex As Exception
            insereLog("Erro ao enviar email de notificação. Detalhes: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Prints a delivery slip for one order through utilitarios' impressor. The layout is a header,
    ''' the address block, the phone numbers, one row per item with its add-ons, notes and group
    ''' sub-items, then the totals, the payment and the change. A blank printer path only logs
    ''' "Impressora não configurada". Any exception is logged with the order code and never
    ''' rethrown, so the import continues and the order is still queued even when printing fails.
    ''' </summary>
    Public Sub imprimirComandoEntrega(pedido As modelBrilatra.pedido, Optional Segundavia As Boolean = False)
        Try

            ' The printer is loaded from idImpressora only while estabBrilatra.impressora is
            ' Nothing; later calls reuse that instance.
            If IsNothing(estabBrilatra.impressora) Then
                ' Runs only when no printer has been loaded yet. The printer is then loaded by
                ' idImpressora.
                estabBrilatra.impressora = New modelBrilatra.Impressora
                estabBrilatra.impressora.selecionar(estabBrilatra.idImpressora)
            End If
            If Not IsNothing(estabBrilatra.impressora) Then
                ' A printer whose caminho is blank prints nothing.
                If estabBrilatra.impressora.caminho.Trim.Length > 0 Then
                    'impressora
                    Dim impressora As New utilitarios.gerenciadorImpressao.ImpressoraType
                    impressora.nome = "Impressora Brilatra"
                    impressora.caminho = estabBrilatra.impressora.caminho
                    impressora.ncolunas = estabBrilatra.impressora.nroColunas
                    impressora.guilhotina = estabBrilatra.impressora.guilhotina
                    impressora.pulo = estabBrilatra.impressora.pulo
                    impressora.controleDeFluxo = estabBrilatra.impressora.controleDeFluxo


                    'imprimir 
                    Dim imp As New utilitarios.gerenciadorImpressao.impressor(impressora)

                    ' Must come before every imprimirLinha call; finalizaImpressao at the end
                    ' closes the job that this call opens.
                    imp.inicializaImpressao()

                    imp.imprimirLinha(":: BRILATRA ::", 12, False, True, False, True, False, True, "-")

                    ' The "PAGO ONLINE" banner appears only on orders paid online.
                    If pedido.pgtoOnline = True Then
                        imp.imprimirLinha("PAGO ONLINE", 14, False, True, False, True, False, True, " ")
                    End If

                    imp.imprimirLinha(vbNewLine, 8, False, False, False, False, False, False)
                    ' Only the second copy requested by pedidoImportacao carries this marker.
                    If Segundavia = True Then
                        imp.imprimirLinha("2 Via " & vbCrLf, 8, False, False, False, False, False, False)
                    End If


                    ' Uses the current time at printing, not a time stored on the order.
                    imp.imprimirLinha("Data Entrega" & FormatDateTime(Now, DateFormat.ShortDate) & FormatDateTime(Now, DateFormat.ShortTime) & vbCrLf, 8, False, False, False, False, False, False)
                    imp.imprimirLinha(imp.separaLinha("="), 8, False, True, False, False, False, False)
                    imp.imprimirLinha("PEDIDO: " & pedido.codpedido & vbCrLf, 14, True, False, False, False, False, True)
                    imp.imprimirLinha(imp.separaLinha("="), 8, False, True, False, False, False, False)
                    imp.imprimirLinha("Cliente: " & pedido.cliente.nome & vbCrLf, 12, False, False, False, False, False, False)
                    ' Exactly one delivery block is printed. retirarNoLocal wins over
                    ' retirarLocDef, so an order with both flags prints "VEM BUSCAR". An order
                    ' with neither flag gets the street address.
                    If pedido.retirarNoLocal Then
                        imp.imprimirLinha("VEM BUSCAR", 12, True, False, False, True, False, True, "*")
                    ElseIf pedido.retirarLocDef Then
                        imp.imprimirLinha("LOCAL DEFINIDO", 12, True, False, False, True, False, True, "*")
                        imp.imprimirLinha(pedido.endLocEspecifico, 12, True, False, False, True, False, True, "*")
                    Else
                        ' The street is uppercased and the number trimmed. The district and
                        ' reference lines that follow appear only when non-blank.
                        imp.imprimirLinha("End: " & pedido.localidade.endereco.ToUpper & ", " & pedido.localidade.numero.Trim, 12, False, False, False, False, False, False)

                        If pedido.localidade.bairro.Trim.Length > 0 Then
                            imp.imprimirLinha("Bairro: " & pedido.localidade.bairro.Trim.ToUpper, 12, False, False, False, False, False, False)
                        End If

                        If pedido.localidade.referencia.Trim.Length > 0 Then
                            imp.imprimirLinha("Obs: " & pedido.localidade.referencia.Trim.ToUpper, 12, False, False, False, False, False, False)
                        End If

                    End If
                    ' The contact phone is always printed. The customer's phone and mobile below
                    ' appear only when they are non-blank and differ from this number. For
                    ' example, a mobile equal to telefoneContato is skipped.
                    imp.imprimirLinha("Fone Contato: " & pedido.localidade.telefoneContato, 12, False, False, False, False, False, False)
                    If pedido.cliente.tel.Trim.Length > 0 Then
                        If Not pedido.cliente.tel = pedido.localidade.telefoneContato Then
                            imp.imprimirLinha("Fone: " & pedido.cliente.tel, 12, False, False, False, False, False, False)
                        End If

                    End If
                    If pedido.cliente.cel.Trim.Length > 0 Then
                        If Not pedido.cliente.cel = pedido.localidade.telefoneContato Then
                            imp.imprimirLinha("Celular: " & pedido.cliente.cel, 12, False, False, False, False, False, False)
                        End If

                    End If
                    imp.imprimirLinha(imp.separaLinha("="), 8, False, True, False, False, False, False)
                    ' The header uses the same Tabulacao numeric arguments as the item rows below,
                    ' so the titles line up over the values.
                    imp.imprimirLinha(imp.Tabulacao("DESCRICAO", 25, 0, 0, 0, 0) & imp.Tabulacao("QTDE", 8, 185, 0, 0, 0) & imp.Tabulacao("UNI.", 7, 225, 0, 0, 0) &
                imp.Tabulacao("VALOR", 8, 255, 0, 0, 0), 9, False, False, False, False, False, False)


                    For Each item In pedido.itens
                        ' Passed to Tabulacao with the product text and printed on its own line
                        ' below when it is non-empty after that call.
                        Dim sbadicionais As String = ""
                        ' With imprimirCodProdCmdEntrega "S" the row is prefixed with a code.
                        ' CODIGO_PDV is used when it is above zero; otherwise item.codigo is used,
                        ' so CODIGO_PDV 0 and codigo 57 give "57 - " plus the name.
                        If estabBrilatra.imprimirCodProdCmdEntrega = "S" Then

                            imp.imprimirLinha(imp.Tabulacao(IIf(item.produto.CODIGO_PDV > 0, item.produto.CODIGO_PDV.ToString, item.codigo.ToString) & " - " & item.produto.NOME, 25, 0, 0, 0, 0, sbadicionais) &
                                  imp.Tabulacao(item.qtd, 8, 185, 0, 0, 0) &
                                  imp.Tabulacao(FormatNumber(item.valor, 2), 7, 225, 0, 0, 0) &
                                   imp.Tabulacao(FormatNumber(item.total, 2), 8, 255, 0, 0, 0), 9, False, False, False, False, False, False)
                        Else
                            imp.imprimirLinha(imp.Tabulacao(item.produto.NOME, 25, 0, 0, 0, 0, sbadicionais) &
                                 imp.Tabulacao(item.qtd, 8, 185, 0, 0, 0) &
                                 imp.Tabulacao(FormatNumber(item.valor, 2), 7, 225, 0, 0, 0) &
                                  imp.Tabulacao(FormatNumber(item.total, 2), 8, 255, 0, 0, 0), 9, False, False, False, False, False, False)
                        End If
                        If sbadicionais.Length > 0 Then
                            imp.imprimirLinha(sbadicionais, 9, False, False, False, False, False, False)
                        End If
                        sbadicionais = ""
                        ' The add-ons string is split on "/", and each piece is printed on its own
                        ' line. For example, "queijo/bacon" prints two lines under " Adicionais:
                        ' ".
                        If item.strAdicionais.Trim.Length > 0 Then

                            imp.imprimirLinha(" Adicionais: ", 8, False, False, False, False, False, False)
                            Dim itadd() As String = item.strAdicionais.Split("/")
                            For Each sadd As String In itadd
                                imp.imprimirLinha(sadd, 8, False, False, False, False, False, False)
                            Next

                        End If


                        ' The note is uppercased and every "VEM BUSCAR" marker is removed. The
                        ' backslash forms are removed first so that no separator is left behind:
                        ' "sem cebola\vem buscar" becomes "SEM CEBOLA". The result is written back
                        ' into item.obs, so the order object itself changes.
                        item.obs = item.obs.ToUpper.Replace("VEM BUSCAR\", "").Replace("\VEM BUSCAR", "").Replace("VEM BUSCAR", "")
                        If item.obs.Trim.Length > 0 Then

                            imp.imprimirLinha(" Obs: " & item.obs, 8, False, False, False, False, False, False)

                        End If


                        ' Sub-items are printed only for group products that have a non-empty
                        ' sub-item list. Each sub-item's produto is replaced by a fresh produto
                        ' loaded by store and code, so each printed copy runs one product lookup
                        ' per sub-item.
                        If Not IsNothing(item.itens) Then
                            If item.itens.Count > 0 Then ' MOSTRAR ITENS DO PRODUTO GRUPO
                                For Each subItem In item.itens
                                    subItem.produto = New modelBrilatra.produto
                                    subItem.produto.selecionarProdID(estabBrilatra.id_estabelecimento, subItem.codigo, False, 0)
                                    ' Sub-item names are printed in proper case, indented with "
                                    ' >", together with their quantity.
                                    imp.imprimirLinha(imp.Tabulacao("  >" & StrConv(subItem.produto.NOME, VbStrConv.ProperCase), 25, 0, 0, 0, 0) &
                                 imp.Tabulacao(subItem.qtd, 8, 185, 0, 0, 0), 8, False, False, False, False, False, False)

                                    If subItem.strAdicionais.Trim.Length > 0 Then

                                        imp.imprimirLinha(" Adicionais: ", 7, False, False, False, False, False, False)
                                        Dim itadd() As String = subItem.strAdicionais.Split("/")
                                        For Each sadd As String In itadd
                                            imp.imprimirLinha(sadd, 7, False, False, False, False, False, False)
                                        Next

                                    End If


                                    ' Uses the same marker stripping as the item notes above,
                                    ' written back into subItem.obs.
                                    subItem.obs = subItem.obs.ToUpper.Replace("VEM BUSCAR\", "").Replace("\VEM BUSCAR", "").Replace("VEM BUSCAR", "")
                                    If subItem.obs.Trim.Length > 0 Then
                                        imp.imprimirLinha("     Obs: " & subItem.obs, 7, False, False, False, False, False, False)
                                    End If
                                Next
                            End If
                        End If


                    Next
                    imp.imprimirLinha(imp.separaLinha("="), 8, False, True, False, False, False, False)

                    ' The subtotal and total are always printed. The delivery fee and discount
                    ' lines appear only when they are above zero.
                    imp.imprimirLinha(imp.Tabulacao("Sub-Total >>", 17, 0, 0, 0, 0) & FormatNumber(pedido.subtotal, 2) & vbCrLf, 12, False, False, False, False, False, False)
                    If pedido.taxa > 0 Then
                        imp.imprimirLinha(imp.Tabulacao("Taxa Entrega >>", 17, 0, 0, 0, 0) & FormatNumber(pedido.taxa, 2) & vbCrLf, 12, False, False, False, False, False, False)
                    End If
                    If pedido.desconto > 0 Then
                        imp.imprimirLinha(imp.Tabulacao("Desconto >>", 17, 0, 0, 0, 0) & FormatNumber(pedido.desconto, 2) & vbCrLf, 12, False, False, False, False, False, False)
                    End If
                    imp.imprimirLinha(imp.Tabulacao("TOTAL >>", 17, 0, 0, 0, 0) & FormatNumber(pedido.total, 2) & vbCrLf, 15, True, False, False, False, False, False)
                    imp.imprimirLinha(vbNewLine, 8, False, False, False, False, False, False)
                    imp.imprimirLinha("FORMA(S) DE PAGAMENTO", 10, False, False, False, False, False, False)
                    ' Online payments print the fixed label. Otherwise the payment method name is
                    ' uppercased and cut to 30 characters by Mid. Both cases show valorPgto.
                    If pedido.pgtoOnline Then
                        imp.imprimirLinha(imp.Tabulacao(Mid("PAGAMENTO ONLINE", 1, 30), 30, 0, 0, 0, 0) &
                   imp.Tabulacao("R$ " & FormatNumber(pedido.valorPgto, 2), 8, 190, 0, 0, 0), 12, False, False, False, False, False, False)
                    Else
                        imp.imprimirLinha(imp.Tabulacao(Mid(pedido.forma.nome.ToUpper, 1, 30), 30, 0, 0, 0, 0) &
                  imp.Tabulacao("R$ " & FormatNumber(pedido.valorPgto, 2), 8, 190, 0, 0, 0), 12, False, False, False, False, False, False)

                    End If


                    ' The change line appears only when troco is above zero.
                    If pedido.troco > 0 Then
                        imp.imprimirLinha(vbNewLine, 8, False, False, False, False, False, False)
                        imp.imprimirLinha("TROCO: " & "R$ " & FormatNumber(pedido.troco, 2), 12, True, False, False, False, False, False)
                    End If

                    imp.imprimirLinha(vbNewLine, 8, False, False, False, False, False, False)
                    imp.imprimirLinha(vbNewLine, 8, False, False, False, False, False, False)
                    imp.imprimirLinha("www.delivery.example", 8, False, False, False, False, False, True)
                    imp.imprimirLinha("o seu delivery online", 8, False, False, False, False, False, True)
                    ' The loop runs from 0 to pulo inclusive, so pulo 3 feeds 4 blank lines before
                    ' the job ends.
                    For x = 0 To impressora.pulo
                        imp.imprimirLinha(vbNewLine, 8, False, False, False, False, False, False)
                    Next

                    ' Ends the print job opened by inicializaPrinter's counterpart call,
                    ' inicializaImpressao, above.
                    imp.finalizaImpressao()

                Else
                    insereLog("Impressora não configurada")
                End If
            End If
        Catch ex As Exception
            ' The log line names the order, because at this point the order has already been
            ' confirmed upstream.
            insereLog("Pedido " & pedido.codpedido & " confirmado, porem ocorreu falha na impressão. Detalhes: " & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Closing the window is always cancelled and the window is minimized instead. The process
    ''' exits only through the End statements elsewhere, such as the tray exit item.
    ''' </summary>
    Private Sub frmPrincipal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Me.WindowState = FormWindowState.Minimized
    End Sub
    ''' <summary>
    ''' Queries WMI class Win32_NetworkAdapterConfiguration and returns the MacAddress of the first
    ''' adapter reported with IPEnabled true, in WMI's enumeration order. It returns "" when no
    ''' adapter qualifies. The result is compared with the MAC stored for the store at startup.
    ''' </summary>
    Private Function RetornaMAC() As String
        Dim s As String = ""
        Dim objMC As New Management.ManagementClass("Win32_NetworkAdapterConfiguration")
        Dim objMOC As Management.ManagementObjectCollection = objMC.GetInstances
        For Each objMO As Management.ManagementBaseObject In objMOC
            If objMO.Item("IPenabled") = True Then
                s = objMO.Item("MacAddress")
                Exit For
            End If
        Next
        Return s
    End Function
    ''' <summary>
    ''' Does anything only when configGerenciador.txt, sino.wav, modelBrilatra.dll and
    ''' utilitarios.dll all exist; otherwise it returns without a message. This first read takes
    ''' only the store id (into codloja), INICIARAUTO and APLICACAO. APLICACAO then selects
    ''' call-center or store initialization, and store initialization reads the file again.
    ''' </summary>
    Private Sub Form1_Load(sender As Object,
                            e As EventArgs) Handles MyBase.Load
        Try
            If File.Exists(funcoes.DiretorioAplicativo() & "\configGerenciador.txt") Then
                If File.Exists(funcoes.DiretorioAplicativo() & "\sino.wav") Then
                    If File.Exists(funcoes.DiretorioAplicativo() & "\modelBrilatra.dll") Then
                        If File.Exists(funcoes.DiretorioAplicativo() & "\utilitarios.dll") Then

                            Dim myStreamReaders As New StreamReader(funcoes.DiretorioAplicativo() & "\configGerenciador.txt")
                            Dim linha As String = ""
                            While (myStreamReaders.EndOfStream = False)
                                linha = myStreamReaders.ReadLine

                                ' The match is case-sensitive here, unlike the uppercased
                                ' INICIARAUTO and APLICACAO checks. The value is the trimmed text
                                ' after the first "=": "id_estabelecimento = 12" yields "12".
                                ' Without "=", InStr returns 0 and Mid takes the whole line, which
                                ' is not numeric, so the program ends.
                                If InStr(linha,
                                    "id_estabelecimento") > 0 Then
                                    If (Mid(linha,
                                         InStr(linha,
                                               "=") + 1).Trim.Length > 0) AndAlso
                                        (IsNumeric(Mid(linha, InStr(linha, "=") + 1).Trim)) Then

                                        ' In store mode this value can later be replaced by the
                                        ' codloja read from the local SQL config table in
                                        ' selecionaEstabelecimento.
                                        codloja = Mid(linha,
                                                      InStr(linha,
                                                            "=") + 1).Trim
                                    Else
                                        MsgBox("Arquivo de configuração inválido. Entre em contato com o fornecedor.",
                                               MsgBoxStyle.Critical)
                                        insereLog("Arquivo de configuração inválido. " &
                                                  "Entre em contato com o fornecedor.")
                                        End
                                    End If

                                End If


                                ' These checks are separate Ifs, not ElseIfs, so a line containing
                                ' several keys sets each of them. A blank value leaves the
                                ' variable unchanged.
                                If InStr(linha.ToUpper,
                                         "INICIARAUTO") > 0 Then
                                    If Mid(linha,
                                         InStr(linha,
                                               "=") + 1).Trim.Length > 0 Then
                                        iniciarAuto = Mid(linha, InStr(linha, "=") + 1).Trim
                                    End If
                                End If

                                If InStr(linha.ToUpper, "APLICACAO") > 0 Then
                                    If Mid(linha, InStr(linha, "=") + 1).Trim.Length > 0 Then
                                        aplicacao = Mid(linha, InStr(linha, "=") + 1).Trim
                                    End If
                                End If


                            End While
                            myStreamReaders.Close()
                            ' The comparison is case-insensitive. Call-center mode waits 4 s on
                            ' the UI thread before initializing; every other value goes to store
                            ' initialization.
                            If aplicacao.ToUpper = "CALLCENTER" Then
                                Me.Name = "Gerenciador CallCenter"
                                PictureBox1.Image = My.Resources.logocallcenter
                                Threading.Thread.Sleep(4000)
                                inicializaConfiguraçãoCallCenter()
                            Else
                                inicializaConfiguracaoBrilatra()
                            End If

                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Não foi possível iniciar loja brilatra." &
            " Detalhes: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Call-center startup. It keeps the store timers off, refuses to run as a second instance, and
    ''' registers for auto start once. It then shows the call-center store whose codloja matches,
    ''' and finally enables TimerCallCenter. If no store matches, First throws, the Catch shows the
    ''' message, and TimerCallCenter stays off because its Enabled line is never reached.
    ''' </summary>
    Public Sub inicializaConfiguraçãoCallCenter()
        Me.TimerMovimento.Enabled = False
        Me.TimerImportarPedido.Enabled = False

        Dim blCall As New BLL.CallCenterBLL
        Try

            ' The process list includes this process, so a count of 1 means it is the only
            ' instance and 2 or more means another copy is running.
            Dim processos As Process() = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
            If processos.Length <= 1 Then
                If iniciarAuto.Trim.Length = 0 Then
                    Dim nomeAplicacao As String = System.Diagnostics.Process.GetCurrentProcess.
                         ProcessName.
                         Replace(".vshost", "").Replace(".exe", "")

                    ' Opens the current user's Run key for writing. An existing value is deleted
                    ' and rewritten with this executable's path, so the entry follows wherever the
                    ' executable now lives.
                    Dim reg As Microsoft.Win32.RegistryKey =
                              My.Computer.Registry.CurrentUser.OpenSubKey _
                             ("Software\Microsoft\Windows\CurrentVersion\Run\", True)

                    If Not IsNothing(reg.GetValue(nomeAplicacao)) Then
                        reg.DeleteValue(nomeAplicacao)
                    End If
                    'Inclui a chave baseada na assembly
                    reg.SetValue(nomeAplicacao,
                                  System.Reflection.Assembly.GetExecutingAssembly().Location)
                    MsgBox("O Gerenciador CallCenter foi adicionado com sucesso no registro de inicialização. " &
                               "Remova os atalhos do Menu Iniciar --> Inicializar.",
                               MsgBoxStyle.Exclamation)
                    ' Opened in append mode. The leading vbCrLf puts the key on its own line even
                    ' when the file lacks a final newline, and the next start finds INICIARAUTO
                    ' set and skips registration.
                    Dim sw As New StreamWriter(funcoes.DiretorioAplicativo() & "\configGerenciador.txt", True)
                    sw.WriteLine(vbCrLf & "INICIARAUTO=1")
                    sw.Close()
                End If
                Dim listaLojas = blCall.selecionarLojasCallCenter(codloja)
                lblLoja.Text = (From x In listaLojas
                                Where x.codloja = codloja
                                Select x).ToList.First.nomeFantasia

            Else
                ' A second instance only reports and logs, then ends itself, leaving the first one
                ' running.
                MsgBox("Já existe uma instancia desta aplicação em execução. Esta instancia será encerrada.")
                insereLog("Já existe uma instancia desta aplicação em execução. Esta instancia será encerrada.")
                End
            End If
            Me.TimerCallCenter.Enabled = True
        Catch ex As Exception
            MsgBox("Não foi possivel inicializar configuração Call Center." & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Store-mode startup, in this order: single-instance check, file checks, config parsing,
    ''' connection choice, one-time auto-start registration, loading the store, MAC binding, and
    ''' then enabling the timers and loading today's orders. Every configuration problem shows a
    ''' message and ends the program. Any exception also ends it through the Catch.
    ''' </summary>
    Private Sub inicializaConfiguracaoBrilatra()

        Try
            Dim processos As Process() = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
            If processos.Length <= 1 Then

                If File.Exists(funcoes.DiretorioAplicativo() & "\configGerenciador.txt") AndAlso
                   File.Exists(funcoes.DiretorioAplicativo() & "\sino.wav") AndAlso
                   File.Exists(funcoes.DiretorioAplicativo() & "\modelbrilatra.dll") AndAlso
                   File.Exists(funcoes.DiretorioAplicativo() & "\utilitarios.dll") Then

                    Dim myStreamReaders As New StreamReader(funcoes.DiretorioAplicativo() & "\configGerenciador.txt")
                    Dim linha As String = ""
                    Try
                        While (myStreamReaders.EndOfStream = False)
                            linha = myStreamReaders.ReadLine

                            ' Uses an ElseIf chain, so each line sets at most one key, with the
                            ' priority id, CNPJ, INICIARAUTO, APLICACAO. A line holding both the
                            ' id key and "CNPJ" sets only the id.
                            If InStr(linha, "id_estabelecimento") > 0 Then
                                If (Mid(linha, InStr(linha, "=") + 1).Trim.Length > 0) AndAlso
                            (IsNumeric(Mid(linha, InStr(linha, "=") + 1).Trim)) Then

                                    ' The numeric text is assigned to id_estabelecimento, which is
                                    ' compared against zero further down.
                                    id_estabelecimento = Mid(linha, InStr(linha, "=") + 1).Trim
                                Else
                                    MsgBox("Arquivo de configuração inválido. Entre em contato com o fornecedor.", MsgBoxStyle.Critical)
                                    insereLog("Arquivo de configuração inválido. Entre em contato com o fornecedor.")
                                    End
                                End If

                            ElseIf InStr(linha.ToUpper, "CNPJ") > 0 Then
                                ' A CNPJ line with a blank value ends the program. A file with no
                                ' CNPJ line at all leaves cnpj blank, and the later check catches
                                ' that case.
                                If Mid(linha, InStr(linha, "=") + 1).Trim.Length > 0 Then
                                    cnpj = Mid(linha, InStr(linha, "=") + 1).Trim

                                    If cnpj.Trim.Length <= 0 Then
                                        MsgBox("Arquivo de configuração inválido, CNPj não informado. Entre em contato com o fornecedor.", MsgBoxStyle.Critical)
                                        insereLog("Arquivo de configuração inválido, CNPj não informado. Entre em contato com o fornecedor.")
                                        End
                                    End If

                                Else
                                    MsgBox("Arquivo de configuração inválido. Entre em contato com o fornecedor.", MsgBoxStyle.Critical)
                                    insereLog("Arquivo de configuração inválido. Entre em contato com o fornecedor.")
                                    End
                                End If


                            ElseIf InStr(linha.ToUpper, "INICIARAUTO") > 0 Then
                                ' Unlike Form1_Load, an INICIARAUTO line with a blank value ends
                                ' the program here.
                                If Mid(linha, InStr(linha, "=") + 1).Trim.Length > 0 Then
                                    iniciarAuto = Mid(linha, InStr(linha, "=") + 1).Trim
                                Else
                                    MsgBox("Arquivo de configuração inválido. Entre em contato com o fornecedor.", MsgBoxStyle.Critical)
                                    insereLog("Arquivo de configuração inválido. Entre em contato com o fornecedor.")
                                    End
                                End If


                            ElseIf InStr(linha.ToUpper, "APLICACAO") > 0 Then
                                If Mid(linha, InStr(linha, "=") + 1).Trim.Length > 0 Then
                                    aplicacao = Mid(linha, InStr(linha, "=") + 1).Trim
                                End If

                            End If
                        End While
                    Catch ex As Exception
                        MsgBox("Erro ao realizar leitura do arquivo de configuração. Detalhes: " & ex.Message)
                        insereLog("Erro ao realizar leitura do arquivo de configuração. Detalhes: ")
                        End
                    Finally
                        myStreamReaders.Close()
                    End Try

                    ' The comparison is case-insensitive. Only this value changes the connection
                    ' string and the logo; everything else gets the LogoBrilatra image.
                    If aplicacao.ToUpper = "JALSALIA" Then
                        ' App.config's cnmySQLJalsaLia points the platform at this machine; without it the fixed server stays.
                        modelBrilatra.conexao.cnmySQL = If(Configuration.ConfigurationManager.AppSettings("cnmySQLJalsaLia"), "server=dbserver.example; user id=USUARIO; password=SENHA; database=BANCO")

                        Me.Name = "Gerenciador JalsaLia"

                        PictureBox1.Image = My.Resources.logo
                    Else

                        PictureBox1.Image = My.Resources.LogoBrilatra
                    End If

                    ' Runs only while INICIARAUTO is blank. The line appended below makes this a
                    ' one-time step per config file.
                    If iniciarAuto.Trim.Length = 0 Then
                        Dim nomeAplicacao As String = System.Diagnostics.Process.GetCurrentProcess.
                     ProcessName.
                     Replace(".vshost", "").Replace(".exe", "")

                        Dim reg As Microsoft.Win32.RegistryKey =
                          My.Computer.Registry.CurrentUser.OpenSubKey _
                         ("Software\Microsoft\Windows\CurrentVersion\Run\", True)

                        If Not IsNothing(reg.GetValue(nomeAplicacao)) Then
                            reg.DeleteValue(nomeAplicacao)
                        End If
                        'Inclui a chave baseada na assembly
                        reg.SetValue(nomeAplicacao,
                              System.Reflection.Assembly.GetExecutingAssembly().Location)
                        MsgBox("O GerenciadorBrilatra foi adicionado com sucesso no registro de inicialização. " &
                   "Remova os atalhos do Menu Iniciar --> Inicializar.",
                   MsgBoxStyle.Exclamation)
                        Dim sw As New StreamWriter(funcoes.DiretorioAplicativo() & "\configGerenciador.txt", True)
                        sw.WriteLine(vbCrLf & "INICIARAUTO=1")
                        sw.Close()

                    End If

                    ' Both conditions are required. An id of zero or less, or a blank CNPJ, leads
                    ' to the message branch below and ends the program.
                    If id_estabelecimento > 0 And cnpj.Trim.Length > 0 Then
                        ' Loads the store through selecionaEstabelecimento. A CNPJ mismatch or an
                        ' unknown store id ends the program inside that call.
                        verificaStatusLoja()
                        ' verificaStatusLoja turns the timers on; they wait for the machine check
                        ' below and start again once every check has passed.
                        Me.TimerMovimento.Enabled = False
                        Me.TimerImportarPedido.Enabled = False
                        ' Three cases follow. If the stored MAC is empty, this machine's MAC and
                        ' host name are recorded. If it differs, the operator is asked: OK takes
                        ' over and stores this machine, Cancel ends the program. If it matches,
                        ' nothing happens. A False from SelecionaMacGerenciador throws, and the
                        ' outer Catch ends the program.
                        Dim macGerenciador As String = RetornaMAC()
                        '' Selecionar Mac Gerenciador
                        If estabBrilatra.SelecionaMacGerenciador(id_estabelecimento) = True Then

                            'Comparar Mac
                            If macGerenciador <> estabBrilatra.macGerenciador AndAlso estabBrilatra.macGerenciador <> "" Then
                                If MsgBox("Existe um outro Gerenciador aberto em outra Máquina! Máquina: '" & estabBrilatra.nomeMaqGerenciador & "' .Deseja abrir AQUI, e torna-lo padrão?", MsgBoxStyle.OkCancel, "ABERTO EM OUTRA MÁQUINA!") = MsgBoxResult.Ok Then
                                    'Alterar Mac
                                    estabBrilatra.macGerenciador = macGerenciador
                                    ' The host name is stored so that a manager opened on another
                                    ' machine can name this one in its prompt.
                                    estabBrilatra.nomeMaqGerenciador = System.Net.Dns.GetHostName()
                                    ' A failed update shows no message, and startup continues on
                                    ' this machine.
                                    If estabBrilatra.AtualizaMacGerenciador(id_estabelecimento) Then
                                        MsgBox("Máquina Padrão Alterada!",
                                                   MsgBoxStyle.Information)
                                    End If
                                Else
                                    End
                                End If
                            ElseIf estabBrilatra.macGerenciador = "" Then
                                estabBrilatra.nomeMaqGerenciador = System.Net.Dns.GetHostName()
                                estabBrilatra.macGerenciador = macGerenciador
                                If estabBrilatra.AtualizaMacGerenciador(id_estabelecimento) Then
                                    MsgBox("Máquina Padrão Gravada!",
                                                   MsgBoxStyle.Information)
                                End If
                            End If

                        Else
                            Throw New Exception("Erro ao verificar configurações de indentificação do Gerenciador.")
                        End If

                        ' Both dates are set to today so the search panel starts on the current
                        ' day.
                        txtDataInicial.Text = Now.ToShortDateString
                        txtDataFinal.Text = Now.ToShortDateString
                    Else

                        ' The message says which check failed: a blank CNPJ, or otherwise an id
                        ' that is not above zero. Both cases end the program.
                        If cnpj.Trim.Length = 0 Then
                            MsgBox("Campo CNPJ não encontrado/inconsistente no arquivo de configuração (configGerenciador.txt).",
                        MsgBoxStyle.Critical)
                            insereLog("Campo CNPJ não encontrado/inconsistente no arquivo de configuração (configGerenciador.txt).")
                        Else
                            MsgBox("Arquivo de configuração inválido. Entre em contato com o fornecedor.", MsgBoxStyle.Critical)
                            insereLog("Arquivo de configuração inválido. Entre em contato com o fornecedor.")

                        End If
                        End
                    End If

                Else
                    ' Each missing file is reported separately before the program ends, so several
                    ' can be listed at once.
                    If Not File.Exists(funcoes.DiretorioAplicativo() & "\configGerenciador.txt") Then

                        MsgBox("Arquivo de configuração (configGerenciador.txt) não encontrado. Entre em contato com o fornecedor",
                       MsgBoxStyle.Exclamation)
                        insereLog("Arquivo de configuração (configGerenciador.txt) não encontrado. Entre em contato com o fornecedor")
                    End If

                    If Not File.Exists(funcoes.DiretorioAplicativo() & "\sino.wav") Then
                        MsgBox("Arquivo sino.wav não encontrado. Entre em contato com o fornecedor",
                       MsgBoxStyle.Exclamation)
                        insereLog("Arquivo sino.wav não encontrado. Entre em contato com o fornecedor")
                    End If
                    If Not File.Exists(funcoes.DiretorioAplicativo() & "\modelbrilatra.dll") Then
                        MsgBox("Arquivo modelbrilatra.dll não encontrado. Entre em contato com o fornecedor",
                       MsgBoxStyle.Exclamation)
                        insereLog("Arquivo modelbrilatra.dll não encontrado. Entre em contato com o fornecedor")
                    End If
                    If Not File.Exists(funcoes.DiretorioAplicativo() & "\utilitarios.dll") Then
                        MsgBox("Arquivo utilitarios.dll não encontrado. Entre em contato com o fornecedor",
                       MsgBoxStyle.Exclamation)
                        insereLog("Arquivo utilitarios.dll não encontrado. Entre em contato com o fornecedor")
                    End If
                    End
                End If
                ' Both timers start only after every check has passed. If the store is closed, the
                ' next TimerMovimento pass turns the import timer off again.
                Me.TimerMovimento.Enabled = True
                Me.TimerImportarPedido.Enabled = True
            Else
                MsgBox("Já existe uma instancia desta aplicação em execução. Esta instancia será encerrada.")
                insereLog("Já existe uma instancia desta aplicação em execução. Esta instancia será encerrada.")
                End
            End If

            ' Fills the panel with today's orders once the store is known.
            AtualizaPedidosDia()

        Catch ex As Exception
            MsgBox("Erro ao verificar configurações de inialização do sistema. Detalhes: " & ex.Message)
            insereLog("Erro ao verificar configurações de inialização do sistema. Detalhes: ")
            End
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the store into estabBrilatra with up to 5 attempts, each followed by a 3 s wait. It
    ''' checks that the loaded CNPJ equals the configured one, and for taltatix stores reads codloja
    ''' from the local SQL config table. Without a connection it only changes the label, and
    ''' estabBrilatra keeps whatever it held before. An unknown store, a CNPJ mismatch, a missing
    ''' UDL file or a codloja of zero ends the program.
    ''' </summary>
    Private Sub selecionaEstabelecimento()
        Try
            Dim tentativas As Integer = 0
            Do
                Try
                    estabBrilatra.SelecionaEstabelecimento(id_estabelecimento)
                    semConexao = False
                    Exit Do
                Catch ex As Exception
                    tentativas += 1
                    Threading.Thread.Sleep(3000)
                    ' The counter reaches 5 on the fifth failure, after five waits of 3 s each,
                    ' that is 15 s. The failure is then logged and semConexao set.
                    If tentativas = 5 Then
                        insereLog("Não foi possivel selecionar o estabelecimento. Detalhes: " & ex.Message)
                        semConexao = True
                        Exit Do
                    End If

                End Try
            Loop
            If Not semConexao Then
                If estabBrilatra.id_estabelecimento > 0 Then


                    ' Dots, slashes, hyphens and spaces are removed from both sides before
                    ' comparing, so "11.111.111/1111-11" equals "11111111111111".
                    If estabBrilatra.cnpj.Replace(".",
                                          "").Replace("/",
                                             "").Replace("-",
                                                "").Replace(" ",
                                                       "") = cnpj.Replace(".",
                                             "").Replace("/",
                                             "").Replace("-",
                                                "").Replace(" ",
                                                       "") Then

                        lblLoja.Text = estabBrilatra.nome
                        ' These stores need TALTATIX.UDL beside the executable and a codloja above
                        ' zero in the local config table. Only then is sincronizacao turned on,
                        ' which the export button checks.
                        If estabBrilatra.taltatix.Trim.ToUpper = "S" Then
                            ' TALTATIX.UDL is looked for next to the executing assembly's file.
                            If IO.File.Exists(IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\TALTATIX.UDL") Then
                                Dim sqlcmdcodloja As New SqlCommand
                                Try

                                    sqlcmdcodloja.Connection = New SqlConnection(dados.GetConSQL)

                                    sqlcmdcodloja.Connection.Open()
                                    sqlcmdcodloja.CommandText = "select codloja from config"


                                    ' ExecuteScalar returns the first column of the first row of
                                    ' config. That value replaces the codloja read from the config
                                    ' file.
                                    codloja = sqlcmdcodloja.ExecuteScalar
                                    If codloja > 0 Then
                                        sincronizacao = True

                                    Else
                                        MsgBox("Codloja não configurado.", MsgBoxStyle.Critical)
                                        insereLog("Codloja não configurado.")
                                        End
                                    End If


                                Catch ex As Exception
                                    ' Rethrown with the message prefixed. The outer Catch of this
                                    ' method logs it instead of ending the program.
                                    Throw New Exception("Erro ao obter dados de configuração taltatix. Detalhes: " & ex.Message)

                                Finally
                                    ' The connection is closed whether the read succeeded or
                                    ' threw.
                                    sqlcmdcodloja.Connection.Close()
                                End Try
                            Else
                                MsgBox("Arquivo taltatix.udl não encontrado", MsgBoxStyle.Critical)
                                insereLog("Arquivo taltatix.udl não encontrado")
                                End
                            End If
                        End If

                    Else
                        MsgBox("CNPJ inconsistente, por favor verifique o arquivo de configuração", MsgBoxStyle.Critical)
                        insereLog("CNPJ inconsistente, por favor verifique o arquivo de configuração")
                        End

                    End If

                Else
                    MsgBox("Loja não encontrada no brilatra. Verifique o id_estabelecimento no arquivo de configuração.", MsgBoxStyle.Critical)
                    insereLog("Loja não encontrada no brilatra. Verifique o id_estabelecimento no arquivo de configuração.")
                    End
                End If
            Else
                ' Offline, only the label changes. Callers still see the id from the previous
                ' successful load, if there was one.
                lblLoja.Text = "Loja não identificada(sem conexão com a INTERNET)"
            End If
        Catch ex As Exception
            insereLog("Não foi possivel selecionar o estabelecimento. Detalhes: " & ex.Message)
        End Try

    End Sub
    Private Sub ConfiguraçãoToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim frm As New frmConfiguracao
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Closes the store. In call-center mode it stops TimerCallCenter and ends at once. Otherwise
    ''' it marks the in-memory store "FECHADO" and stores it. Only when the save succeeds does it
    ''' notify with updateConsultaGerenciador(True) and stop both timers. On failure a message is
    ''' shown and the timers keep running.
    ''' </summary>
    Private Sub finalizarMovimento()
        If aplicacao.ToUpper = "CALLCENTER" Then
            Me.TimerCallCenter.Enabled = False
            End
        End If
        estabBrilatra.situacao = "FECHADO"
        Try
            If estabBrilatra.atualizar Then

                estabBrilatra.updateConsultaGerenciador(True)
                Me.TimerMovimento.Enabled = False


                Me.TimerImportarPedido.Enabled = False
                lblStatusLoja.Text = "Loja Fechada"
                ' Closed is shown with a light red label color; the open state uses a light green
                ' one.
                lblStatusLoja.ForeColor = Color.FromArgb(255, 200, 196)

                MsgBox("A Loja foi fechada.", MsgBoxStyle.Exclamation)
                insereLog("A Loja foi fechada pelo operador.")
            Else
                MsgBox("Não foi possivel realizar a operação, entre em contato com o fornecedor.", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            MsgBox("Erro ao encerrar o movimento. Detalhes: " & ex.Message)
            insereLog("Erro ao encerrar o movimento. Detalhes: " & ex.Message)
        End Try

    End Sub

    Private Sub MotivosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MotivosToolStripMenuItem.Click
        Dim frm As New frmMotivo
        frm.ShowDialog(Me)
    End Sub
    'Arumando controle de exibição dos forms
    Private Sub frmPrincipal_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Every resize re-sizes and repositions all MDI children. The empty name matches no child
        ' unless its Name is blank.
        ativaFormInstanciado("", True)
    End Sub
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        ' The tray menu item restores the window maximized, which undoes the minimize performed
        ' when closing.
        Me.WindowState = FormWindowState.Maximized
        Me.Show()
    End Sub
    Private Sub NotifyIcon1_MouseUp(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseUp
        ' Only a left click restores the window; other buttons leave it as it is.
        If e.Button = MouseButtons.Left Then
            Me.WindowState = FormWindowState.Maximized
            Me.Show()
        End If
    End Sub
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        ' This is the path that actually quits. After confirmation the store is closed, the
        ' handler waits 5 s, and then ends. In call-center mode finalizarMovimento itself ends the
        ' program first.
        If MsgBox("Se o gerenciador Brilatra for fechado você não recebera pedidos online." & vbNewLine &
                   "Tem certeza que deseja encerrar o gerenciador?", MsgBoxStyle.YesNo) = vbYes Then
            finalizarMovimento()
            Threading.Thread.Sleep(5000)
            End
        End If
    End Sub
    Private Sub TimerMovimento_Tick(sender As Object, e As EventArgs) Handles TimerMovimento.Tick
        verificaStatusLoja()

    End Sub
    ''' <summary>
    ''' Reloads the store and updates the open or closed status. Its own timer is turned off first
    ''' and back on in Finally, so a slow pass is not re-entered by another tick; the retries can
    ''' sleep for many seconds. An open store turns the import timer on, a closed one turns it off.
    ''' A store that still cannot be loaded ends the program.
    ''' </summary>
    Private Sub verificaStatusLoja()


        Try
            Me.TimerMovimento.Enabled = False
            'Carregar novamente o estabelecimento, visando atualizar o cadastro
            If estabBrilatra.id_estabelecimento >= 0 Then
                Dim tentativas As Integer = 0
                ' At most two calls. If both leave the id at 0, tentativas reaches 2, the loop
                ' ends, and the check below ends the program. Offline calls keep an earlier id
                ' above zero, so the loop exits on the first pass.
                Do Until tentativas = 2
                    Try
                        selecionaEstabelecimento()
                        If estabBrilatra.id_estabelecimento > 0 Then
                            Exit Do
                        End If
                        ' selecionaEstabelecimento logs its own errors, so a store still missing
                        ' counts as a failed attempt here.
                        tentativas += 1

                    Catch ex As Exception
                        ' Only exceptions that escape selecionaEstabelecimento reach here, and
                        ' they add a 5 s wait before the next attempt.
                        Threading.Thread.Sleep(5000)
                        tentativas += 1
                        insereLog("Erro ao obter loja brilatra:" & ex.Message)
                    End Try
                Loop
            End If
            If estabBrilatra.id_estabelecimento > 0 Then
                ' Called with False on every check; finalizarMovimento calls it with True when the
                ' store is closed.
                estabBrilatra.updateConsultaGerenciador(False)
                If estabBrilatra.LojaAberta Then
                    ' The import timer is re-enabled only when no worker is running; otherwise its
                    ' state is left as it is.
                    If executandoImportacao = False Then
                        TimerImportarPedido.Enabled = True
                    End If

                    lblStatusLoja.Text = "Loja Aberta"
                    lblStatusLoja.ForeColor = Color.FromArgb(242, 255, 248)

                Else

                    ' A closed store stops new import workers. A worker that is already running
                    ' finishes its pass.
                    TimerImportarPedido.Enabled = False
                    lblStatusLoja.Text = "Loja Fechada"
                    lblStatusLoja.ForeColor = Color.FromArgb(255, 200, 196)

                End If
            Else
                MsgBox("Não foi possível obter dados do estabelecimento. Favor reabrir o Gerenciador.")
                End
            End If
        Catch ex As Exception
            insereLog("Erro ao verificar movimento. Detalhes: " & ex.Message)


        Finally
            Me.TimerMovimento.Enabled = True
        End Try
    End Sub
    Private Sub btnData_Click(sender As Object,
                              e As EventArgs) Handles btnData.Click
        pesquisaPedidos()
    End Sub

    ''' <summary>
    ''' Validates both dates and requires the final date on or after the initial one. It then
    ''' fetches orders by number, by customer, address or phone text, or all orders in the range.
    ''' The panel is rebuilt from the results, and the order count and revenue sum are shown. The
    ''' last order is scrolled into view and opened with Pedido_click.
    ''' </summary>
    Private Sub pesquisaPedidos()
        Try
            If IsDate(txtDataInicial.Text) AndAlso
               IsDate(txtDataFinal.Text) Then
                If CDate(txtDataFinal.Text) >= CDate(txtDataInicial.Text) Then


                    ' Constructed with Nothing and used only to run the queries.
                    Dim pedido As New modelBrilatra.pedido(Nothing)
                    Dim listpedido As List(Of modelBrilatra.pedido)
                    If txtPesquisa.Text.Trim.Length > 0 Then
                        If rdNpedido.Checked Then
                            If IsNumeric(txtPesquisa.Text) Then
                                ' A number search ignores the dates. If the order is not found,
                                ' codpedido stays 0, the list stays empty, and the labels show 0.
                                pedido.selecionarPedido(CInt(txtPesquisa.Text))
                                listpedido = New List(Of modelBrilatra.pedido)
                                If pedido.codpedido > 0 Then
                                    listpedido.Add(pedido)
                                End If
                            Else
                                MsgBox("Valor inválido para pesquisa.",
                                   MsgBoxStyle.Exclamation)
                                Exit Sub
                            End If
                        Else
                            Dim tipoFiltro As modelBrilatra.pedido.filtrPesquisa
                            If rdCliente.Checked Then
                                tipoFiltro = modelBrilatra.pedido.filtrPesquisa.CLIENTE
                            ElseIf rdEndereco.Checked Then
                                tipoFiltro = modelBrilatra.pedido.filtrPesquisa.ENDEREÇO
                            Else
                                tipoFiltro = modelBrilatra.pedido.filtrPesquisa.TELEFONE
                            End If
                            ' The range runs from 00:00 on the initial day to 23:59 on the final
                            ' day.
                            listpedido = pedido.selecionarPedidos(CDate(txtDataInicial.Text & " 00:00"), CDate(txtDataFinal.Text & " 23:59"), estabBrilatra.id_estabelecimento, txtPesquisa.Text, tipoFiltro)
                        End If

                    Else
                        ' With no search text, it passes empty text with the ENDEREÇO filter to
                        ' fetch the date range.
                        listpedido = pedido.selecionarPedidos(CDate(txtDataInicial.Text & " 00:00"), CDate(txtDataFinal.Text & " 23:59"), estabBrilatra.id_estabelecimento, "", modelBrilatra.pedido.filtrPesquisa.ENDEREÇO)

                    End If

                    If FlpanelPedidos.Controls.Count > 0 Then
                        ' ToList takes a copy first, because disposing a control removes it from
                        ' FlpanelPedidos.Controls while the loop walks it.
                        For Each controle In FlpanelPedidos.Controls.OfType(Of ControlPedido).ToList
                            controle.Dispose()
                        Next
                        FlpanelPedidos.Controls.Clear()
                    End If

                    Dim faturamento As Decimal = 0.0
                    Dim nPedidos As Integer = 0

                    If listpedido.Count > 0 Then
                        For Each encontrado In listpedido
                            ' The revenue is the sum of the order totals; nPedidos counts the same
                            ' orders.
                            faturamento += encontrado.total
                            nPedidos += 1
                            Dim componente As New ControlPedido(encontrado)
                            FlpanelPedidos.Controls.Add(componente)
                            ' Only the last result is scrolled to and opened. With three orders,
                            ' the third one's detail form is shown.
                            If listpedido.IndexOf(encontrado) = listpedido.Count - 1 Then
                                FlpanelPedidos.ScrollControlIntoView(componente)
                                componente.Pedido_click()
                            End If
                        Next

                    End If

                    ' Replaces the count written by adicionaComponentePedido with the number of
                    ' search results.
                    lblTotalPedidos.Text = "Pedidos: " & nPedidos
                    lblTotalFaturamento.Text = "Faturamento: R$" & FormatNumber(faturamento, 2)

                Else
                    MsgBox("Data final deve ser superior a data inicia  l.",
                   MsgBoxStyle.Exclamation)
                End If
            Else

                If Not IsDate(txtDataInicial.Text) Or Not IsDate(txtDataFinal.Text) Then
                    MsgBox("Data inicial/final inválidas",
                   MsgBoxStyle.Exclamation)

                End If

            End If
        Catch ex As Exception
            MsgBox("Erro ao carregar pedidos. Detalhes: " & ex.Message)
            insereLog("Erro ao carregar pedidos. Detalhes: " & ex.Message)
        End Try
    End Sub
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        pesquisaPedidos()

    End Sub
    Private Sub txtPesquisa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPesquisa.KeyPress
        ' Pressing Enter in the search box runs the same search as the buttons.
        If e.KeyChar = ControlChars.Cr Then
            pesquisaPedidos()

        End If
    End Sub
    Private Sub ImportaçãoExportaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Dim frm As New frmImportSincTaltatix
        frm.ShowDialog()

    End Sub
    Private Sub PctBoxConfig_Click(sender As Object, e As EventArgs) Handles PctBoxConfig.Click
        ' Opens the login form with mode "C"; the export button uses "S".
        Dim frm As New frmLogin("C")
        frm.ShowDialog()

    End Sub
    Private Sub PctboxExportacao_Click(sender As Object, e As EventArgs) Handles PctboxExportacao.Click
        ' Export is offered only after selecionaEstabelecimento has enabled sincronizacao for a
        ' taltatix store with a valid codloja.
        If Not sincronizacao Then
            MsgBox("Sincronização não habilitada.Entre em contato com o fornecedor.")
        Else
            Dim frm As New frmLogin("S")
            frm.ShowDialog()
        End If

    End Sub
    ''' <summary>
    ''' Shows one order in a frmConsultaPedido MDI child. An existing child with that name is closed
    ''' first, so at most one is open. A new one is then created for this order at the panel's
    ''' position, and all children are resized. On error a message is shown and Nothing is returned.
    ''' </summary>
    Public Function frmConsultaPedido(pedido As modelBrilatra.pedido) As frmConsultaPedido

        Try

            ' The data panel is hidden because the child form is placed at its location.
            PnlDadosPedidos.Visible = False

            If ativaFormInstanciado("frmConsultaPedido") Then
                frmConsultapedidos.Close()

            End If
            ' Closing the MDI child removes it from MdiChildren, so this second check finds no
            ' match and creates the replacement.
            If ativaFormInstanciado("frmConsultaPedido") = False Then
                frmConsultapedidos = New frmConsultaPedido(pedido)
                With frmConsultapedidos
                    .MdiParent = Me
                    .Location = PnlDadosPedidos.Location
                    .Show()
                    ativaFormInstanciado("", True)
                End With
            End If
            Return frmConsultapedidos
        Catch ex As Exception
            MsgBox("Não foi possivel exibir pedido.")

        End Try
    End Function
    ''' <summary>
    ''' Shows the progress form for an order as an MDI child. The new form is created first. Any
    ''' open frmAndamento child is closed, and then the new one is shown at the panel position, with
    ''' every child resized.
    ''' </summary>
    Public Function frmConsultaAndamentoPedido(pedido As modelBrilatra.pedido) As frmConsultaPedido


        Try
            Dim frmAndamento1 As New frmAndamento(pedido)
            frmAndamento1.Visible = False
            If ativaFormInstanciado("frmAndamento") Then
                Me.MdiChildren.OfType(Of frmAndamento).First().Close()
            End If
            If ativaFormInstanciado("frmAndamento") = False Then
                With frmAndamento1
                    .MdiParent = Me
                    .Location = PnlDadosPedidos.Location
                    .Show()
                    ativaFormInstanciado("", True)
                End With
            End If
            Return frmConsultapedidos

        Catch ex As Exception
            MsgBox("Não foi possivel exibir pedido.")

        End Try
    End Function
    ''' <summary>
    ''' With resize True, every child is resized: 630x690 in the normal window state, otherwise
    ''' the panel size less 3 px, so 638x695 gives 635x692. Returns True after activating the first
    ''' child whose Name matches. The loop stops at that match, so callers that only resize pass "".
    ''' </summary>
    Private Function ativaFormInstanciado(Optional name As String = "",
                                          Optional resize As Boolean = False) As Boolean

        Dim existe As Boolean = False
        ' ToList copies the children so the loop works on a fixed set.
        For Each f As Form In Me.MdiChildren.ToList

            If resize Then
                If WindowState = FormWindowState.Normal Then
                    f.Size = New Size(630, 690)
                Else
                    f.Size = New Size(PnlDadosPedidos.Size.Width - 3,
                                      PnlDadosPedidos.Size.Height - 3)
                End If


                f.Location = PnlDadosPedidos.Location
            End If
            ' The match is by the form's Name property, trimmed and case-insensitive. Only the
            ' first match is activated, and it hides the data panel.
            If f.Name.ToUpper.Trim = name.ToUpper.Trim Then
                f.Activate()
                PnlDadosPedidos.Visible = False
                existe = True
                Exit For
            End If
        Next
        Return existe

    End Function
    ''' <summary>
    ''' Resets both dates to today and runs the search. The search box is not cleared, so leftover
    ''' text still filters the results.
    ''' </summary>
    Public Sub AtualizaPedidosDia()
        txtDataInicial.Text = DateTime.Now.ToShortDateString
        txtDataFinal.Text = DateTime.Now.ToShortDateString
        pesquisaPedidos()
    End Sub
    Private Sub PctboxInicio_Click(sender As Object, e As EventArgs) Handles PctboxInicio.Click

        AtualizaPedidosDia()

    End Sub
    Private Sub TimerCallCenter_Tick(sender As Object, e As EventArgs) Handles TimerCallCenter.Tick
        ' The timer is off while one poll runs and back on in Finally, so polls never overlap and
        ' an error does not stop polling.
        Me.TimerCallCenter.Enabled = False
        Dim blCall As New BLL.CallCenterBLL

        Try
            ' Polls call-center deliveries for the codloja read from the config file; errors are
            ' only logged.
            blCall.selecionaEntregasCallCenterCloud(codloja)

        Catch ex As Exception
            insereLog("erro call center:" & ex.Message())
        Finally
            Me.TimerCallCenter.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' Opens the table reservations. Every reservation with status "X" is first set to "P". The
    ''' list is then loaded again so the form shows the changed statuses, and the form opens without
    ''' blocking this window.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        Try
            Dim listaReservas As List(Of modelBrilatra.ReservaMesa)
            Dim reserva As New modelBrilatra.ReservaMesa
            listaReservas = reserva.ListaReservaGerenciador(estabBrilatra.id_estabelecimento)


            'Verificar se it em reserva atrasado
            If listaReservas.FindAll(Function(x) x.Status = "X").Count > 0 Then

                For Each reservaAtualizar In listaReservas.FindAll(Function(x) x.Status = "X")
                    reservaAtualizar.AlterarStatusReserva(reservaAtualizar.Codigo, "P")

                Next
            End If
            listaReservas = reserva.ListaReservaGerenciador(estabBrilatra.id_estabelecimento)

            Dim newReserva As New frmReservaMesa(listaReservas)
            newReserva.Show()

        Catch ex As Exception
            MsgBox("Não foi possivel exibir pedido.")

        End Try
    End Sub
    Private Sub FlpanelPedidos_Paint(sender As Object, e As PaintEventArgs) Handles FlpanelPedidos.Paint

    End Sub
    Private Sub lblStatusLoja_Click(sender As Object, e As EventArgs) Handles lblStatusLoja.Click

    End Sub
    Private Sub NotifyIcon1_BalloonTipClicked(sender As Object, e As EventArgs) Handles NotifyIcon1.BalloonTipClicked
        ' Unlike the tray menu and the left click, this handler calls Show without setting
        ' WindowState.
        Me.Show()
    End Sub
    Private Sub TimerImportarPedido_Disposed(sender As Object, e As EventArgs) Handles TimerImportarPedido.Disposed

    End Sub
End Class
