''' <summary>
''' Turns each incoming modelBrilatra.pedido into a local delivery record (entrega), with item rows
''' in moventra and add-on rows in obslancada. importarPedidoPDK fills the current instance, while
''' importarListaPedidosPDK builds a fresh instance for each order. Both map the header, then call
''' importarItensPedidoPDK, which checks every product and add-on code against local records and
''' builds the item tree. inserir then writes everything in one transaction on a single shared
''' command: it reserves the row, links the customer, updates the header through atualizar, inserts
''' items and combo components through inserirItem and inserirObsLancada, and finishes through
''' confirmaImportacao before reporting back to the order object. The grouping-letter counter
''' indiceAgru belongs to the instance, so letters restart at A for each new entrega.
''' </summary>
Public Class entrega

    ''' <summary>
    ''' codigo empresa (w=taltaTix)
    ''' </summary>
    ''' <returns></returns>
    Public Property empresa() As String
        Get
            Return Me._empresa
        End Get
        Set(value As String)
            Me._empresa = value
        End Set
    End Property
    Private _empresa As String = ""

    ''' <summary>
    ''' Sequential order number. inserir overwrites it with the number the database assigned (the
    ''' highest existing NUMERO plus one) and copies it onto every item before insertion.
    ''' </summary>
    Public Property numero() As Integer
        Get
            Return Me._numero
        End Get
        Set(value As Integer)
            Me._numero = value
        End Set
    End Property
    Private _numero As Integer

    ''' <summary>
    ''' Identity of the entrega row, read back by inserir. atualizar and confirmaImportacao use it
    ''' as their WHERE key, and every item stores it in id_entrega.
    ''' </summary>
    Public Property identrega() As Long
        Get
            Return Me._identrega
        End Get
        Set(value As Long)
            Me._identrega = value
        End Set
    End Property
    Private _identrega As Long

    Public Property cliente() As Integer
        Get
            Return Me._cliente
        End Get
        Set(value As Integer)
            Me._cliente = value
        End Set
    End Property
    Private _cliente As Integer

    ''' <summary>
    ''' Customer record linked by inserir just before the header update; besides the numeric cliente
    ''' code, it supplies the name that atualizar writes to nomcliente.
    ''' </summary>
    Public Property cli() As cliente
        Get
            Return Me._cli
        End Get
        Set(value As cliente)
            Me._cli = value
        End Set
    End Property
    Private _cli As cliente

    Public Property datac() As Date
        Get
            Return Me._datac
        End Get
        Set(value As Date)
            Me._datac = value
        End Set
    End Property
    Private _datac As Date

    Public Property dataEntrega() As Date
        Get
            Return Me._dataEntrega
        End Get
        Set(value As Date)
            Me._dataEntrega = value
        End Set
    End Property
    Private _dataEntrega As Date

    Public Property subtotal() As Decimal
        Get
            Return Me._subtotal
        End Get
        Set(value As Decimal)
            Me._subtotal = value
        End Set
    End Property
    Private _subtotal As Decimal

    Public Property total() As Decimal
        Get
            Return Me._total
        End Get
        Set(value As Decimal)
            Me._total = value
        End Set
    End Property
    Private _total As Decimal

    Public Property desconto() As Decimal
        Get
            Return Me._desconto
        End Get
        Set(value As Decimal)
            Me._desconto = value
        End Set
    End Property
    Private _desconto As Decimal

    Public Property funcionari() As Integer
        Get
            Return Me._funcionari
        End Get
        Set(value As Integer)
            Me._funcionari = value
        End Set
    End Property
    Private _funcionari As Integer

    Public Property fone() As String
        Get
            Return Me._fone
        End Get
        Set(value As String)
            ' Strips parentheses, hyphens and spaces, then keeps at most 13 characters, so "(12)
            ' 3456-7890" is stored as "1234567890". Replace is called on the incoming value, so
            ' Nothing fails here. The imports test this stripped value when choosing a fallback
            ' number.
            Me._fone = Mid(value.Replace("(", "").Replace(")", "").Replace("-", "").Replace(" ", "").Trim(), 1, 13)
        End Set
    End Property
    Private _fone As String = ""

    Public Property baixa() As String
        Get
            Return Me._baixa
        End Get
        Set(value As String)
            Me._baixa = value
        End Set
    End Property
    Private _baixa As String = ""

    Public Property tipo() As String
        Get
            Return Me._tipo
        End Get
        Set(value As String)
            Me._tipo = value
        End Set
    End Property
    Private _tipo As String = ""

    Public Property tarifa() As Decimal
        Get
            Return Me._tarifa
        End Get
        Set(value As Decimal)
            Me._tarifa = value
        End Set
    End Property
    Private _tarifa As Decimal

    Public Property hora() As String
        Get
            Return Me._hora
        End Get
        Set(value As String)
            Me._hora = value
        End Set
    End Property
    Private _hora As String = ""

    ''' <summary>
    ''' Both imports set this to the amount paid, the same figure that is embedded in forma.
    ''' </summary>
    Public Property troco() As Decimal
        Get
            Return Me._troco
        End Get
        Set(value As Decimal)
            Me._troco = value
        End Set
    End Property
    Private _troco As Decimal

    Public Property fiado() As String
        Get
            Return Me._fiado
        End Get
        Set(value As String)
            Me._fiado = value
        End Set
    End Property
    Private _fiado As String = ""

    ''' <summary>
    ''' The imports build this as a 10-character text: a two-digit payment code followed by the paid
    ''' amount right-aligned in 8 characters.
    ''' </summary>
    Public Property forma() As String
        Get
            Return Me._forma
        End Get
        Set(value As String)
            Me._forma = value
        End Set
    End Property
    Private _forma As String = ""

    Public Property formaCartao() As String
        Get
            Return Me._formaCartao
        End Get
        Set(value As String)
            Me._formaCartao = value
        End Set
    End Property
    Private _formaCartao As String = ""

    Public Property endLocEspecifico() As String
        Get
            Return Me._endLocEspecifico
        End Get
        Set(value As String)
            Me._endLocEspecifico = value
        End Set
    End Property
    Private _endLocEspecifico As String = ""

    Public Property endereco() As String
        Get
            Return Me._endereco
        End Get
        Set(value As String)
            ' Truncated to 130 characters. The imports build it as "street, number - complement",
            ' so any excess is cut from the end, where the complement sits.
            Me._endereco = Mid(value, 1, 130)
        End Set
    End Property
    Private _endereco As String = ""

    Public Property bairro() As String
        Get
            Return Me._bairro
        End Get
        Set(value As String)
            ' Only the first 45 characters of the neighbourhood are kept.
            Me._bairro = Mid(value, 1, 45)
        End Set
    End Property
    Private _bairro As String = ""

    Public Property obscli() As String
        Get
            Return Me._obscli
        End Get
        Set(value As String)
            ' Receives the address reference from the imports, cut to 80 characters.
            Me._obscli = Mid(value, 1, 80)
        End Set
    End Property
    Private _obscli As String = ""

    Public Property situacaopgto() As String
        Get
            Return Me._situacaopgto
        End Get
        Set(value As String)
            Me._situacaopgto = value
        End Set
    End Property
    Private _situacaopgto As String = ""

    Public Property cpf() As String
        Get
            Return Me._cpf
        End Get
        Set(value As String)
            ' Removes dots, slashes, hyphens and spaces and keeps at most 14 characters, so
            ' "123.456.789-09" is stored as "12345678909".
            Me._cpf = Mid(value.Replace(".", "").Replace("/", "").Replace("-", "").Replace(" ", ""), 1, 14)
        End Set
    End Property
    Private _cpf As String = ""

    Public Property obs() As String
        Get
            Return Me._obs
        End Get
        Set(value As String)
            Me._obs = value
        End Set
    End Property
    Private _obs As String = ""

    Public Property impresso() As String
        Get
            Return Me._impresso
        End Get
        Set(value As String)
            Me._impresso = value
        End Set
    End Property
    Private _impresso As String = ""

    Public Property entregador() As Integer
        Get
            Return Me._entregador
        End Get
        Set(value As Integer)
            Me._entregador = value
        End Set
    End Property
    Private _entregador As Integer

    Public Property expedido() As String
        Get
            Return Me._expedido
        End Get
        Set(value As String)
            Me._expedido = value
        End Set
    End Property
    Private _expedido As String = ""

    ''' <summary>
    ''' Stays Nothing until importarItensPedidoPDK meets the first incoming item. inserir walks this
    ''' list, and each combo parent carries its components in its own itens list.
    ''' </summary>
    Public Property itens() As List(Of entregaItem)
        Get
            Return Me._itens
        End Get
        Set(value As List(Of entregaItem))
            Me._itens = value
        End Set
    End Property
    Private _itens As List(Of entregaItem)

    ''' <summary>
    ''' Starts one below the character code of "A" (65). The first getIndiceAgru(True) therefore
    ''' returns "A" and the next one "B", while a call with False before any advance returns "@".
    ''' </summary>
    Private indiceAgru As Integer = 64
    ''' <summary>
    ''' Returns the current grouping letter, first moving to the next letter when avancar is True.
    ''' Items given the same letter form one group. The counter is never reset within an instance,
    ''' so a second import on the same object continues from the last letter.
    ''' </summary>
    Public Function getIndiceAgru(avancar As Boolean) As String
        If avancar Then
            indiceAgru += 1
        End If

        Return Chr(indiceAgru)
    End Function

    ''' <summary>
    ''' Taken from moduloGerenciador.codloja by the imports and copied onto every item built from
    ''' the order.
    ''' </summary>
    Public Property codloja() As Integer
        Get
            Return Me._codloja
        End Get
        Set(value As Integer)
            Me._codloja = value
        End Set
    End Property
    Private _codloja As Integer

    Public Property id_estabelecimentoBrilatra() As Integer
        Get
            Return Me._id_estabelecimentoBrilatra
        End Get
        Set(value As Integer)
            Me._id_estabelecimentoBrilatra = value
        End Set
    End Property
    Private _id_estabelecimentoBrilatra As Integer

    Public Property codPedidoBrilatra() As Long
        Get
            Return Me._codPedidoBrilatra
        End Get
        Set(value As Long)
            Me._codPedidoBrilatra = value
        End Set
    End Property
    Private _codPedidoBrilatra As Long

    Public Property codClienteBrilatra() As Long
        Get
            Return Me._codClienteBrilatra
        End Get
        Set(value As Long)
            Me._codClienteBrilatra = value
        End Set
    End Property
    Private _codClienteBrilatra As Long

    Public Property idformaPgtoBrilatra() As Integer
        Get
            Return Me._idformaPgtoBrilatra
        End Get
        Set(value As Integer)
            Me._idformaPgtoBrilatra = value
        End Set
    End Property
    Private _idformaPgtoBrilatra As Integer

    Public Property codFuncionario() As Integer
        Get
            Return Me._codFuncionario
        End Get
        Set(value As Integer)
            Me._codFuncionario = value
        End Set
    End Property
    Private _codFuncionario As Integer

    ''' <summary>
    ''' Runs on the caller's command when one is passed, and so inside the caller's transaction;
    ''' otherwise it opens a private connection and closes it in Finally. It returns True only when
    ''' both updates touch at least one row, so an entrega without item rows yields False and makes
    ''' inserir roll back.
    ''' </summary>
    Private Function confirmaImportacao(Optional p_cmd As SqlClient.SqlCommand = Nothing) As Boolean
        Dim cmd As New SqlClient.SqlCommand

        Try
            If IsNothing(p_cmd) Then
                cmd.Connection = New SqlClient.SqlConnection(GetConSQL())
                cmd.Connection.Open()
            Else
                cmd = p_cmd
            End If

            ' Marks the order as finished and stores the impresso value held by the instance. This
            ' is the last write to the entrega row before the commit, and it replaces the 'N' that
            ' atualizar wrote earlier in the same transaction.
            cmd.CommandText = "update entrega set pedidoFinalizado='S', impresso = @impresso where identrega=@identrega "
            cmd.Parameters.Add("@identrega", SqlDbType.Int).Value = Me.identrega
            cmd.Parameters.Add("@impresso", SqlDbType.VarChar).Value = impresso

            If cmd.ExecuteNonQuery > 0 Then
                ' Runs only when the entrega update hit a row. It reuses the same @identrega value
                ' to match the items by id_entrega and clears all four print flags.
                cmd.CommandText = "update moventra set impresso='N', impresse='N', impressowinvideo='N', impressewinvideo='N' where id_entrega=@identrega"
                Return cmd.ExecuteNonQuery > 0
            Else
                Return False
            End If
        Catch ex As Exception
            ' Database errors are rethrown with a prefixed message. When the command is shared,
            ' inserir's Catch then rolls back the transaction.
            Throw New Exception("Erro ao confirmar importação. Detalhes: " & ex.Message)
        Finally
            If IsNothing(p_cmd) Then cmd.Connection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Builds this instance's itens from the order, one entregaItem per incoming item, with combo
    ''' components nested under their parent. It returns True or throws. A product code with no
    ''' local product aborts the whole order, and the code appears in the message.
    ''' </summary>
    Private Function importarItensPedidoPDK(pedidoPdk As modelBrilatra.pedido) As Boolean
        Try
            ' Remembers the last non-zero vinculo seen, so that consecutive items sharing a
            ' vinculo reuse one grouping letter.
            Dim idAgrupamentoAnterior As Integer = 0
            For Each itemPDK As modelBrilatra.itemModel In pedidoPdk.itens
                Dim itemPdkEntrega As New entregaItem

                ' The list is created only when the first item is processed, so an order with no
                ' items leaves itens as Nothing.
                If IsNothing(itens) Then
                    itens = New List(Of entregaItem)
                End If

                With itemPdkEntrega
                    .idPedidoItemBrilatra = itemPDK.idPedidoItem
                    .produto = itemPDK.codigo
                    .prod = New produto
                    ' A codigo of 0 after the product lookup is taken to mean that no local
                    ' product matches, and the next check turns it into an exception.
                    .prod.selecionar(.produto)
                    If .prod.codigo = 0 Then
                        Throw New Exception("Codigo Produto: " & itemPDK.codigo & " não encontrado na base de dados local(TALTATIX2005)")
                    End If
                    .quant = itemPDK.qtd
                    .valor = itemPDK.valor
                    ' Pickup orders (retirarNoLocal or retirarLocDef) get "VEM BUSCAR\" in front
                    ' of the item note, so the note "sem cebola" becomes "VEM BUSCAR\sem cebola".
                    .obs = IIf(pedidoPdk.retirarNoLocal OrElse pedidoPdk.retirarLocDef,
                    "VEM BUSCAR\" & itemPDK.obs, itemPDK.obs)
                    .valobs = itemPDK.valorObs
                    .empresa = "W"
                    .cliente = Me.cliente
                    .codloja = Me.codloja
                    .datac = Now
                    .grupo = "1"
                    .id_entrega = Me.identrega
                    ' A vinculo of 0 always opens a new letter. A non-zero vinculo opens one only
                    ' when it differs from the previous non-zero vinculo. With no combo components
                    ' in between, items with vinculo 0, 7, 7, 3 get the letters A, B, B, C.
                    If itemPDK.vinculo = 0 Then
                        .indiceAgru = getIndiceAgru(True)
                    ElseIf idAgrupamentoAnterior <> itemPDK.vinculo Then
                        idAgrupamentoAnterior = itemPDK.vinculo
                        .indiceAgru = getIndiceAgru(True)
                    Else
                        .indiceAgru = getIndiceAgru(False)
                    End If
                    .maquino = estabBrilatra.maquino_moventra
                    .numero = Me.numero
                    .hora = FormatDateTime(Now, vbShortTime)
                    ' The item is a combo only when the product record sent with the order has
                    ' combo = 1; only then are its nested items read.
                    .combo = IIf(itemPDK.produto.combo = 1, "S", "N")

                    If .combo = "S" Then
                        ' Component prices are zeroed on the incoming order objects before they
                        ' are copied. Every component row is therefore created with valor 0, and
                        ' the pedido passed in is changed as well.
                        For Each itemFilho In itemPDK.itens
                            itemFilho.valor = 0
                        Next

                        .itens = New List(Of entregaItem)

                        For Each itempdkfilho In itemPDK.itens
                            Dim itemNovoItemFilho As New entregaItem

                            itemNovoItemFilho.idPedidoItemBrilatra = itempdkfilho.idPedidoItem
                            itemNovoItemFilho.produto = itempdkfilho.codigo
                            itemNovoItemFilho.prod = New produto
                            itemNovoItemFilho.prod.selecionar(itemNovoItemFilho.produto)
                            If itemNovoItemFilho.prod.codigo = 0 Then
                                Throw New Exception("Codigo Produto: " & itempdkfilho.codigo & " não encontrado na base de dados local(TALTATIX2005)")
                            End If
                            itemNovoItemFilho.quant = itempdkfilho.qtd
                            itemNovoItemFilho.valor = itempdkfilho.valor
                            itemNovoItemFilho.obs = IIf(pedidoPdk.retirarNoLocal,
                            "VEM BUSCAR\" & itempdkfilho.obs, itempdkfilho.obs)
                            itemNovoItemFilho.valobs = itempdkfilho.valorObs
                            itemNovoItemFilho.empresa = "W"
                            itemNovoItemFilho.cliente = Me.cliente
                            itemNovoItemFilho.codloja = Me.codloja
                            itemNovoItemFilho.datac = Now
                            itemNovoItemFilho.grupo = "1"
                            itemNovoItemFilho.id_entrega = Me.identrega
                            ' Every component advances the letter. A combo lettered A with two
                            ' components gives them B and C, and the next top-level item that
                            ' opens a group gets D.
                            itemNovoItemFilho.indiceAgru = getIndiceAgru(True)
                            itemNovoItemFilho.maquino = estabBrilatra.maquino_moventra
                            itemNovoItemFilho.numero = Me.numero
                            itemNovoItemFilho.hora = FormatDateTime(Now(), vbShortTime)
                            ' Components carry their own add-ons. For a combo, the parent's own
                            ' adicionais are never read, because the Else branch below holds the
                            ' only call for the parent.
                            importarObservacoesItemPDK(itempdkfilho, itemNovoItemFilho)
                            .itens.Add(itemNovoItemFilho)
                        Next

                    Else
                        importarObservacoesItemPDK(itemPDK, itemPdkEntrega)
                    End If
                End With
                ' The parent is added only after its components are attached, so inserir finds
                ' each combo's children under it.
                itens.Add(itemPdkEntrega)
            Next

            Return True
        Catch ex As Exception
            ' Logs the error, then rethrows it with a prefix; items built before the failure stay
            ' in the instance's itens list.
            insereLog(ex.Message)
            Throw New Exception("Erro ao importar itens pedido brilatra. Detalhes: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Replaces it.adicionais with a new list on every call, so a repeated call does not duplicate
    ''' add-ons. Description, stock product code and dosage come from the local observacao record,
    ''' while quantity and value come from the order.
    ''' </summary>
    Private Function importarObservacoesItemPDK(itemPDK As modelBrilatra.itemModel, it As entregaItem)
        Try
            it.adicionais = New List(Of obslancada)

            ' An item without adicionais keeps an empty list rather than Nothing, which
            ' inserirObsLancada treats as nothing to insert.
            If Not IsNothing(itemPDK.adicionais) Then
                For Each obsPdk As modelBrilatra.obsLancada In itemPDK.adicionais
                    Dim adicionalitem As New obslancada
                    With adicionalitem
                        .idpedidoItemBrilatra = itemPDK.idPedidoItem
                        .codobs = obsPdk.codobs
                        .observacao = New observacao
                        .observacao.selecionar(.codobs)
                        ' An unknown add-on code aborts this item, and through
                        ' importarItensPedidoPDK the whole order.
                        If .observacao.codigo = 0 Then
                            Throw New Exception("Observação codigo: " & .codobs & " não encontrada no banco local(taltatix2005)")
                        End If
                        .descricao = .observacao.descricao
                        .quantidade = obsPdk.quant
                        .valor = obsPdk.valor
                        .codproduto = .observacao.produtoEstoque
                        .dosagemVinculadaobs = .observacao.QtdeVinculoAoProduto
                    End With
                    it.adicionais.Add(adicionalitem)
                Next
            End If

            Return True
        Catch ex As Exception
            insereLog(ex.Message)
            Throw New Exception("Erro ao importar observações itens brilatra. Detalhes: " & ex.Message)
        End Try
    End Function

#Region "importarPedidoPDK"
    ''' <summary>
    ''' Fills this instance from a single order and saves it. Header values are copied or derived
    ''' from the order, and fixed defaults describe a new, unshipped delivery. The items are then
    ''' built, and inserir writes everything; any exception is logged and rethrown with a prefix.
    ''' </summary>
    Public Function importarPedidoPDK(pedidoPdk As modelBrilatra.pedido) As Boolean
        Try
            '[Cabeçalho entrega]
            Me.codPedidoBrilatra = pedidoPdk.codpedido
            Me.codClienteBrilatra = pedidoPdk.cliente.idcliente
            Me.id_estabelecimentoBrilatra = pedidoPdk.estabelecimento.id_estabelecimento
            Me.subtotal = pedidoPdk.subtotal
            Me.total = pedidoPdk.total
            Me.datac = pedidoPdk.data
            Me.idformaPgtoBrilatra = pedidoPdk.idFormaPgto
            ' Worked example: payment code "3" paid with 50 gives "03" followed by "   50.00",
            ' with the decimal mark following the current culture. Amount text longer than 8
            ' characters keeps only its rightmost 8.
            Me.forma = Right("00" & pedidoPdk.forma.idFormaTaltatix, 2) &
            Right("        " & FormatNumber(pedidoPdk.valorPgto, 2), 8)

            ' Codes "03" and "05" also need a card code. cadastraFormaBrilatra is called with the
            ' platform payment id and name, and the local record is then looked up by that id.
            If pedidoPdk.forma.idFormaTaltatix = "03" Or pedidoPdk.forma.idFormaTaltatix = "05" Then
                Dim formaPGTO As New formaPgto

                formaPGTO.cadastraFormaBrilatra(Me.idformaPgtoBrilatra, pedidoPdk.forma.nome)
                formaPGTO.selecionarByIdFormaBrilatra(Me.idformaPgtoBrilatra)

                ' The local code wins. Otherwise the order's own codigoCartao is used, and it must
                ' be numeric for CType to succeed. Either one is left-padded to three digits (7
                ' gives "007"); when neither exists, "000" is stored, as for every other payment
                ' code.
                If formaPGTO.codigo > 0 Then
                    Me.formaCartao = Right(New String("0", 3) & CType(formaPGTO.codigo, Integer).ToString(), 3)
                ElseIf pedidoPdk.forma.codigoCartao.Trim().Length > 0 Then
                    Me.formaCartao = Right(New String("0", 3) & CType(pedidoPdk.forma.codigoCartao, Integer).ToString(), 3)
                Else
                    Me.formaCartao = New String("0", 3)
                End If
            Else
                Me.formaCartao = New String("0", 3)
            End If

            ' Orders paid online get "S"; all others get an empty payment status.
            If pedidoPdk.pgtoOnline Then
                Me.situacaopgto = "S"
            Else
                Me.situacaopgto = ""
            End If

            Me.troco = pedidoPdk.valorPgto
            Me.tarifa = pedidoPdk.taxa
            ' Builds text such as "Rua A, 10 - fundos", or "Rua A, 10" when the complement is
            ' empty. complemento must not be Nothing, because its Length is read.
            Me.endereco = (pedidoPdk.localidade.endereco & ", " & pedidoPdk.localidade.numero &
            IIf(pedidoPdk.localidade.complemento.Length > 0, " - " & pedidoPdk.localidade.complemento, ""))
            Me.bairro = pedidoPdk.localidade.bairro
            Me.obscli = pedidoPdk.localidade.referencia
            Me.fone = pedidoPdk.localidade.telefoneContato
            ' The test uses the stripped value, so a contact phone made only of punctuation counts
            ' as empty. The customer's cel is then preferred over tel.
            If Me.fone.Trim().Length = 0 Then
                If pedidoPdk.cliente.cel.Trim().Length > 0 Then
                    Me.fone = pedidoPdk.cliente.cel
                Else
                    Me.fone = pedidoPdk.cliente.tel
                End If
            End If
            ' Application code "P" is stored as "W"; any other code is kept exactly as sent.
            Me.empresa = IIf(pedidoPdk.aplicacao.Equals("P"), "W", pedidoPdk.aplicacao) '-> codigo empresa, w=taltatix
            Me.hora = FormatDateTime(Now, vbShortTime)
            '-------------------------------------------------
            Me.baixa = "N"
            ' impresso holds the maquino value. atualizar first writes 'N' to the column, and
            ' confirmaImportacao later writes this value, both within inserir's transaction.
            Me.impresso = estabBrilatra.maquino_moventra
            Me.codloja = moduloGerenciador.codloja
            Me.dataEntrega = Now
            Me.tipo = "1"
            Me.fiado = "0"
            Me.entregador = 0
            Me.expedido = "N"
            Me.cpf = pedidoPdk.cliente.cpf
            ' Pickup orders get "VEM BUSCAR" as the delivery note; otherwise obs keeps whatever
            ' value the instance already had.
            If pedidoPdk.retirarNoLocal Then
                Me.obs = "VEM BUSCAR"
            End If
            '[/Cabeçalho entrega]

            If Me.importarItensPedidoPDK(pedidoPdk) = True Then
                ' importarItensPedidoPDK returns True or throws, so the outcome is either
                ' inserir's result or an exception.
                Return Me.inserir(pedidoPdk)
            End If

            Return False
        Catch ex As Exception
            insereLog(ex.Message)
            Throw New Exception("Erro ao realizar importação pedido Brilatra. Detalhes: " & ex.Message)
        End Try
    End Function


#End Region

    Public Enum filtro
        requisicaoImportacao
        autorizacao
    End Enum
    ''' <summary>
    ''' Imports each order into its own new entrega, so Me is not changed and grouping letters
    ''' restart at A for every order. The mapping mirrors importarPedidoPDK and adds the scheduled
    ''' delivery date, the order note and the employee code. It returns True once the loop ends,
    ''' even if some orders were not saved; an exception outside the retry loop stops the remaining
    ''' orders.
    ''' </summary>
    Public Function importarListaPedidosPDK(listPedidos As List(Of modelBrilatra.pedido)) As Boolean
        Try
            For Each pedidoPDK As modelBrilatra.pedido In listPedidos
                Dim entrega As New entrega

                'PASSAR OS ATRIBUTOS
                entrega.codPedidoBrilatra = pedidoPDK.codpedido
                entrega.codClienteBrilatra = pedidoPDK.cliente.idcliente
                entrega.id_estabelecimentoBrilatra = pedidoPDK.estabelecimento.id_estabelecimento
                entrega.subtotal = pedidoPDK.subtotal
                entrega.total = pedidoPDK.total
                entrega.datac = pedidoPDK.data

                ' A date of 1900-01-01 counts as no scheduled date, and the import time is used
                ' instead.
                If pedidoPDK.dataEntrega = CDate("01/01/1900") Then
                    entrega.dataEntrega = Now
                Else
                    entrega.dataEntrega = pedidoPDK.dataEntrega
                End If

                ' For pickup orders, this note is replaced by "VEM BUSCAR" further down.
                entrega.obs = pedidoPDK.obsentrega

                entrega.idformaPgtoBrilatra = pedidoPDK.idFormaPgto
                entrega.forma = Right("00" & pedidoPDK.forma.idFormaTaltatix, 2) &
                Right("        " & FormatNumber(pedidoPDK.valorPgto, 2), 8)

                If pedidoPDK.forma.idFormaTaltatix = "03" Or pedidoPDK.forma.idFormaTaltatix = "05" Then
                    Dim formaPGTO As New formaPgto

                    formaPGTO.cadastraFormaBrilatra(entrega.idformaPgtoBrilatra, pedidoPDK.forma.nome)
                    formaPGTO.selecionarByIdFormaBrilatra(entrega.idformaPgtoBrilatra)

                    If formaPGTO.codigo > 0 Then
                        entrega.formaCartao = Right(New String("0", 3) & CType(formaPGTO.codigo, Integer).ToString(), 3)
                    ElseIf pedidoPDK.forma.codigoCartao.Trim().Length > 0 Then
                        entrega.formaCartao = Right(New String("0", 3) & CType(pedidoPDK.forma.codigoCartao, Integer).ToString(), 3)
                    Else
                        entrega.formaCartao = New String("0", 3)
                    End If
                Else
                    entrega.formaCartao = New String("0", 3)
                End If

                If pedidoPDK.pgtoOnline Then
                    entrega.situacaopgto = "S"
                Else
                    entrega.situacaopgto = ""
                End If

                entrega.troco = pedidoPDK.valorPgto
                entrega.tarifa = pedidoPDK.taxa

                entrega.endereco = (pedidoPDK.localidade.endereco & ", " & pedidoPDK.localidade.numero &
                IIf(pedidoPDK.localidade.complemento.Length > 0, " - " & pedidoPDK.localidade.complemento, ""))

                entrega.bairro = pedidoPDK.localidade.bairro
                entrega.obscli = pedidoPDK.localidade.referencia

                entrega.fone = pedidoPDK.localidade.telefoneContato
                If entrega.fone.Trim().Length = 0 Then
                    If pedidoPDK.cliente.cel.Trim().Length > 0 Then
                        entrega.fone = pedidoPDK.cliente.cel
                    Else
                        entrega.fone = pedidoPDK.cliente.tel
                    End If
                End If

                entrega.empresa = IIf(pedidoPDK.aplicacao.Equals("P"), "W", pedidoPDK.aplicacao) '-> codigo empresa, w=taltatix
                entrega.hora = FormatDateTime(Now, vbShortTime)
                entrega.baixa = "N"
                entrega.impresso = estabBrilatra.maquino_moventra
                entrega.codloja = moduloGerenciador.codloja
                entrega.tipo = "1"
                entrega.fiado = "0"
                entrega.entregador = 0
                entrega.expedido = "N"
                entrega.cpf = pedidoPDK.cliente.cpf
                ' Only this path sets codFuncionario, which atualizar writes to funcionari and
                ' inserirItem writes to funcionar on every item; importarPedidoPDK leaves it at 0.
                entrega.codFuncionario = pedidoPDK.CodFuncionario
                If pedidoPDK.retirarNoLocal Then
                    entrega.obs = "VEM BUSCAR"
                End If

                ' Runs once, before the retry loop, so both attempts insert the same item objects
                ' and inserir gives them fresh ids each time. A failure here reaches the outer
                ' Catch and stops the rest of the list.
                Call entrega.importarItensPedidoPDK(pedidoPDK)

                ' Allows up to two attempts per order. A False result only counts an attempt. An
                ' exception is logged, and on the second one the order gets status "C" and is
                ' saved through atualizarPedidoImportacaoPedido; two False results leave the
                ' status untouched.
                Dim i As Integer = 0
                While i < 2
                    Try
                        If entrega.inserir(pedidoPDK) Then
                            Exit While
                        Else
                            i += 1
                        End If
                    Catch ex As Exception
                        i += 1
                        Call insereLog("Erro ao gravar Entrega detalhes: " & ex.Message)
                        If i = 2 Then
                            pedidoPDK.statusImportacao = "C"
                            pedidoPDK.atualizarPedidoImportacaoPedido()
                        End If
                    End Try
                End While
            Next

            Return True
        Catch ex As Exception
            insereLog(ex.Message)
            Throw New Exception("Erro ao realizar importação pedido Brilatra. Detalhes: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Saves the whole entrega in one transaction on a private connection, passing the same command
    ''' to every helper so that all statements join the transaction. The steps run in order: reserve
    ''' the row, link the customer, update the header, insert the items and then their components,
    ''' confirm, and report to the order. Any step that returns False rolls back and returns False.
    ''' Exceptions roll back, are logged and rethrown, and are then logged and wrapped again by the
    ''' outer handler.
    ''' </summary>
    Private Function inserir(pedidoPdk As modelBrilatra.pedido) As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            Try
                cmd.Connection = New SqlClient.SqlConnection(GetConSQL())
                cmd.Connection.Open()
                cmd.Transaction = cmd.Connection.BeginTransaction

                ' One batch reserves both the row and its number. NUMERO is the highest NUMERO in
                ' the whole table plus one, or 1 when the table is empty (a maximum of 41 gives
                ' 42). EMPRESA starts as '1' until atualizar replaces it, and the second SELECT
                ' reads back the row created in this scope.
                cmd.CommandText = "INSERT INTO ENTREGA(EMPRESA, CODLOJA,NUMERO, LocalParaRetirar)SELECT '1', @VCODLOJA, Case When Max(NUMERO) Is Null Then 1 Else Max(NUMERO) + 1 End,@LocalParaRetirar FROM ENTREGA;SELECT numero, identrega from entrega where identrega=SCOPE_IDENTITY() "
                cmd.Parameters.Add("@vCodloja", SqlDbType.Int).Value = Me.codloja
                ' Only the first 30 characters of the order's endLocEspecifico are stored.
                cmd.Parameters.Add("@LocalParaRetirar", SqlDbType.VarChar).Value = Mid(pedidoPdk.endLocEspecifico, 1, 30)
                Dim reader = cmd.ExecuteReader
                If reader.HasRows Then
                    reader.Read()

                    Me.identrega = reader("identrega")
                    Me.numero = reader("numero")

                    ' The reader must be closed before the same connection can run the next
                    ' command.
                    reader.Close()

                    Dim cliente_taltatix As New cliente

                    ' A False result from vinculoClienteTaltatix throws, which rolls back the
                    ' reserved row. On success, its codigo becomes cliente here and is also
                    ' written back to the order.
                    If cliente_taltatix.vinculoClienteTaltatix(pedidoPdk.cliente, estabBrilatra.id_estabelecimento) Then
                        Me.cliente = cliente_taltatix.codigo
                        Me.cli = cliente_taltatix

                        pedidoPdk.codClienteTaltatix = cliente_taltatix.codigo
                    Else
                        Throw New Exception("Não foi possivel realizar a operação de vinculação do cliente.")
                    End If

                    ' atualizar clears the shared parameters and writes the full header. It needs
                    ' cli, which was assigned just above.
                    If Me.atualizar(cmd) Then
                        For Each item_entrega As entregaItem In itens
                            item_entrega.id_entrega = Me.identrega
                            item_entrega.numero = Me.numero
                            ' For a combo whose components' valorReal adds up to more than 0, the
                            ' parent's valorReal, valobs and valor are set to 0, leaving the
                            ' amounts on the component rows. Components worth 10 and 5 sum to 15,
                            ' so the parent row is saved with 0.
                            If Not IsNothing(item_entrega.itens) AndAlso item_entrega.itens.Count > 0 Then
                                Dim sumValorReal As Decimal = 0
                                item_entrega.itens.ForEach(Sub(item) sumValorReal += item.valorReal)
                                If sumValorReal > 0 Then
                                    item_entrega.valorReal = 0
                                    item_entrega.valobs = 0
                                    item_entrega.valor = 0
                                End If
                            End If

                            If inserirItem(item_entrega, cmd) Then
                                If Not IsNothing(item_entrega.itens) AndAlso item_entrega.itens.Count > 0 Then
                                    For Each item_ In item_entrega.itens
                                        item_.id_entrega = Me.identrega
                                        item_.numero = Me.numero
                                        ' A child points to its parent's moventra identity. The
                                        ' parent must therefore be inserted first, and its
                                        ' idmoventra is only known after inserirItem returns.
                                        item_.idCombo = item_entrega.idmoventra

                                        ' A failed component rolls back everything, including its
                                        ' parent and all earlier items.
                                        If Not inserirItem(item_, cmd) Then
                                            cmd.Transaction.Rollback()
                                            Return False
                                        End If
                                    Next
                                End If
                            Else
                                cmd.Transaction.Rollback()
                                Return False
                            End If
                        Next

                        ' The final entrega update and the reset of the item print flags run
                        ' inside the transaction; only after they succeed is the order object
                        ' changed.
                        If Me.confirmaImportacao(cmd) Then
                            pedidoPdk.statusImportacao = "S"
                            pedidoPdk.codPedidoTaltatix = Me.numero
                            pedidoPdk.idEntregaTaltatix = Me.identrega

                            ' Both atualizarPedido and atualizarPedidoImportacaoPedido must return
                            ' True before the commit. If the second returns False, Exit Try jumps
                            ' to Finally: the connection closes with the transaction uncommitted,
                            ' which rolls it back, and the function returns False by default.
                            If pedidoPdk.atualizarPedido Then
                                If Not pedidoPdk.atualizarPedidoImportacaoPedido Then
                                    Exit Try
                                Else
                                    cmd.Transaction.Commit()
                                    Return True
                                End If
                            Else
                                cmd.Transaction.Rollback()
                                Return False
                            End If
                        Else
                            cmd.Transaction.Rollback()
                            Return False
                        End If
                    Else
                        cmd.Transaction.Rollback()
                        Return False
                    End If
                Else
                    cmd.Transaction.Rollback()
                    Return False
                End If
            Catch ex As Exception
                ' Transaction is still Nothing only when the failure came before BeginTransaction,
                ' for example while opening the connection.
                If Not IsNothing(cmd.Transaction) Then cmd.Transaction.Rollback()
                Call insereLog(ex.Message)
                Throw New Exception("Erro ao inserir entrega. Detalhes: " & ex.Message)
            Finally
                ' Always closes the private connection. Closing it also rolls back any transaction
                ' that was not committed.
                cmd.Connection.Close()
            End Try

        Catch ex As Exception
            insereLog(ex.Message)
            Throw New Exception("Erro ao importar Pedido brilatra. Detalhes: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes every header column of the row identified by identrega, using either the caller's
    ''' command (after clearing its parameters) or a connection of its own. It returns True when a
    ''' row was updated. Me.cli must not be Nothing, because its nome fills nomcliente.
    ''' </summary>
    Public Function atualizar(Optional p_cmd As SqlClient.SqlCommand = Nothing) As Boolean
        Dim cmd As New SqlClient.SqlCommand

        Try
            If IsNothing(p_cmd) Then
                cmd.Connection = New SqlClient.SqlConnection(GetConSQL())
                cmd.Connection.Open()
            Else
                cmd = p_cmd
                cmd.Parameters.Clear()
            End If
            '#DADOS EXISTENTES
            cmd.CommandText = "update entrega set empresa=@empresa, cliente=@cliente, nomcliente=@nomcliente, datac=@datac, dataentrega=@dataentrega, subtotal=@subtotal, total=@total, desconto=@desconto, funcionari=@funcionari, baixa=@baixa, tipo=@tipo, tarifa=@tarifa, hora=@hora, troco=@troco, fiado=@fiado, forma=@forma, formaCartao=@formaCartao, fone=@fone, endereco=@endereco, bairro=@bairro, obscli=@obscli, situacaoPgto=@situacaoPgto, cpf=@cpf, obs=@obs, codloja=@codloja, impresso=@impresso, entregador=@entregador, expedido=@expedido, delivery='P', numeropedidoDelivery=@numeropedidoDelivery, plataforma='Brilatra' where identrega=@identrega "

            ' Some columns are fixed rather than taken from properties: impresso is always 'N'
            ' here, and delivery is 'P'. funcionari takes codFuncionario instead of the funcionari
            ' property, and numeropedidoDelivery takes the incoming order code as text.
            With cmd.Parameters
                .Add("@empresa", SqlDbType.VarChar).Value = Me.empresa
                .Add("@cliente", SqlDbType.Int).Value = Me.cliente
                .Add("@nomcliente", SqlDbType.VarChar).Value = Me.cli.nome
                .Add("@datac", SqlDbType.DateTime).Value = Me.datac
                ' The single import sets Me.dataEntrega to the import moment; the list import keeps
                ' the platform's scheduled date when one is given.
                .Add("@dataentrega", SqlDbType.DateTime).Value = Me.dataEntrega
                .Add("@subtotal", SqlDbType.Decimal).Value = Me.subtotal
                .Add("@total", SqlDbType.Decimal).Value = Me.total
                .Add("@desconto", SqlDbType.Decimal).Value = Me.desconto
                .Add("@funcionari", SqlDbType.Int).Value = Me.codFuncionario
                .Add("@baixa", SqlDbType.VarChar).Value = Me.baixa
                .Add("@tipo", SqlDbType.VarChar).Value = Me.tipo
                .Add("@tarifa", SqlDbType.Decimal).Value = Me.tarifa
                .Add("@hora", SqlDbType.VarChar).Value = Me.hora
                .Add("@troco", SqlDbType.Decimal).Value = Me.troco
                .Add("@fiado", SqlDbType.VarChar).Value = Me.fiado
                .Add("@forma", SqlDbType.VarChar).Value = Me.forma
                .Add("@formaCartao", SqlDbType.VarChar).Value = Me.formaCartao
                .Add("@fone", SqlDbType.VarChar).Value = Me.fone
                .Add("@endereco", SqlDbType.VarChar).Value = Me.endereco
                .Add("@bairro", SqlDbType.VarChar).Value = Me.bairro
                .Add("@obscli", SqlDbType.VarChar).Value = Me.obscli
                .Add("@situacaoPgto", SqlDbType.VarChar).Value = Me.situacaopgto
                .Add("@identrega", SqlDbType.Int).Value = Me.identrega
                .Add("@cpf", SqlDbType.VarChar).Value = Me.cpf
                .Add("@obs", SqlDbType.VarChar).Value = Me.obs
                .Add("@codloja", SqlDbType.Int).Value = Me.codloja
                .Add("@impresso", SqlDbType.VarChar).Value = "N"
                .Add("@entregador", SqlDbType.Int).Value = Me.entregador
                .Add("@expedido", SqlDbType.VarChar).Value = Me.expedido
                .Add("@numeropedidoDelivery", SqlDbType.VarChar).Value = Me.codPedidoBrilatra

            End With

            Return (cmd.ExecuteNonQuery > 0)
        Catch ex As Exception
            Throw New Exception("Erro ao atualizar entrega. Detalhes: " & ex.Message)
        Finally
            If IsNothing(p_cmd) Then cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' This inserts one moventra row and reads its identity into idmoventra. It then inserts the
    ''' row's add-ons on the same command and connection. A missing identity returns False without
    ''' inserting add-ons.
    ''' </summary>
    Public Function inserirItem(item As entregaItem, Optional p_cmd As SqlClient.SqlCommand = Nothing) As Boolean
        Dim cmd As New SqlClient.SqlCommand

        Try
            If IsNothing(p_cmd) Then
                cmd.Connection = New SqlClient.SqlConnection(GetConSQL())
                cmd.Connection.Open()
            Else
                cmd = p_cmd
                cmd.Parameters.Clear()
            End If

            ' The product-derived columns (name, kitchen and printer flags, fiscal, department)
            ' come from item.prod, so prod must already be loaded. The obs column takes
            ' obs_Adicionais rather than obs.
            cmd.CommandText = "insert into moventra (empresa, datac, cliente, numero, produto, nomeprod, coza, cozb, impra, imprb, fiscal, depart, valor, quant, tipo, obs, cancela, indiceagru, impresso, impresse,  valorreal, hora, grupo, maquino, valobs, codloja, funcionar, id_entrega, idpedidoItemBrilatra, combo, idcombo ) values (@empresa, @datac, @cliente, @numero, @produto, @nomeprod, @coza, @cozb, @impra, @imprb, @fiscal, @depart, @valor, @quant, @tipo, @obs, @cancela, @indiceagru, @impresso, @impresse,  @valorreal, @hora, @grupo, @maquino, @valobs, @codloja, @funcionar, @id_entrega, @idpedidoItemBrilatra, @combo, @idcombo);  select scope_identity() as idmoventra "

            With cmd.Parameters
                .Add("@empresa", SqlDbType.VarChar).Value = item.empresa
                .Add("@datac", SqlDbType.DateTime).Value = item.datac
                .Add("@cliente", SqlDbType.VarChar).Value = item.cliente
                .Add("@numero", SqlDbType.Int).Value = item.numero
                .Add("@produto", SqlDbType.Int).Value = item.produto
                .Add("@nomeprod", SqlDbType.VarChar).Value = item.prod.nome
                .Add("@coza", SqlDbType.VarChar).Value = item.prod.cozinha
                .Add("@cozb", SqlDbType.VarChar).Value = item.prod.cozinhe
                .Add("@impra", SqlDbType.VarChar).Value = item.prod.impresso
                .Add("@imprb", SqlDbType.VarChar).Value = item.prod.impresse
                .Add("@valor", SqlDbType.Decimal).Value = item.valor
                .Add("@quant", SqlDbType.Decimal).Value = item.quant
                .Add("@tipo", SqlDbType.VarChar).Value = item.tipo
                .Add("@obs", SqlDbType.VarChar).Value = item.obs_Adicionais
                .Add("@cancela", SqlDbType.VarChar).Value = item.cancela
                .Add("@indiceagru", SqlDbType.VarChar).Value = item.indiceAgru
                .Add("@impresso", SqlDbType.VarChar).Value = item.impresso
                .Add("@impresse", SqlDbType.VarChar).Value = item.impresse
                .Add("@fiscal", SqlDbType.VarChar).Value = item.prod.fiscal
                .Add("@depart", SqlDbType.VarChar).Value = item.prod.depart
                .Add("@valorReal", SqlDbType.Decimal).Value = item.valorReal
                .Add("@hora", SqlDbType.VarChar).Value = item.hora
                .Add("@grupo", SqlDbType.VarChar).Value = item.grupo
                .Add("@maquino", SqlDbType.Int).Value = item.maquino
                .Add("@valobs", SqlDbType.Decimal).Value = item.valobs
                .Add("@codloja", SqlDbType.Int).Value = item.codloja
                ' funcionar comes from this entrega's codFuncionario, not from the item.
                .Add("@funcionar", SqlDbType.Int).Value = Me.codFuncionario
                .Add("@id_entrega", SqlDbType.Int).Value = item.id_entrega
                .Add("@idPedidoItemBrilatra", SqlDbType.Int).Value = item.idPedidoItemBrilatra
                .Add("@combo", SqlDbType.Char).Value = item.combo
                .Add("@idcombo", SqlDbType.Int).Value = item.idCombo

            End With

            ' scope_identity() returns the identity created by this insert, which mCint converts.
            ' A result that is not above 0 makes the method return False without inserting
            ' add-ons.
            item.idmoventra = mCint(cmd.ExecuteScalar())

            If item.idmoventra > 0 Then

                ' Add-ons need the identity just read. The result of inserirObsLancada is not
                ' checked, so a failure there arrives only as an exception.
                inserirObsLancada(item, cmd)

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New Exception("Erro ao inserirItens. Detalhes: " & ex.Message)
        Finally
            If IsNothing(p_cmd) Then cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts one obslancada row per add-on of the item, keyed by item.idmoventra, so it must run
    ''' after inserirItem has set that id. Parameters are cleared before each row so one command
    ''' serves them all. It returns True when adicionais is Nothing or empty and throws on any
    ''' database error.
    ''' </summary>
    Public Function inserirObsLancada(item As entregaItem, Optional p_cmd As SqlClient.SqlCommand = Nothing) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Try

            If IsNothing(p_cmd) Then
                cmd.Connection = New SqlClient.SqlConnection(GetConSQL())
                cmd.Connection.Open()

            Else
                cmd = p_cmd
                cmd.Parameters.Clear()
            End If

            If Not IsNothing(item.adicionais) Then
                For Each obs As obslancada In item.adicionais
                    cmd.Parameters.Clear()
                    cmd.CommandText = "insert into obslancada (idmoventra, codobs, descricao, quantidade, valor, situacao, codProduto, dosagemVinculadaObs) values (@idmoventra, @codobs, @descricao, @quantidade, @valor, @situacao, @codProduto, @dosagemVinculadaObs) "

                    With cmd.Parameters
                        .Add("@idmoventra", SqlDbType.Int).Value = item.idmoventra
                        .Add("@codobs", SqlDbType.Int).Value = obs.codobs
                        .Add("@descricao", SqlDbType.VarChar).Value = obs.descricao
                        .Add("@quantidade", SqlDbType.Decimal).Value = obs.quantidade
                        .Add("@valor", SqlDbType.Decimal).Value = obs.valor
                        ' importarObservacoesItemPDK never sets situacao, so this value comes from
                        ' the obslancada object itself.
                        .Add("@situacao", SqlDbType.VarChar).Value = obs.situacao
                        .Add("@codProduto", SqlDbType.Int).Value = obs.codproduto
                        .Add("@dosagemVinculadaObs", SqlDbType.Decimal).Value = obs.dosagemVinculadaobs
                    End With

                    cmd.ExecuteNonQuery()
                Next
            End If

            Return True
        Catch ex As Exception
            Throw New Exception("Erro ao inserir obsLancada. detalhes: " & ex.Message)
        Finally
            If IsNothing(p_cmd) Then cmd.Connection.Close()
        End Try
    End Function
End Class
