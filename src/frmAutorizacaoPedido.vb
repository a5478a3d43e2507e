''' <summary>
''' Shows an incoming order so the store can accept or reject it. The constructor keeps the order,
''' Load fills the labels and the item grid from it, and Shown starts a looping bell. Either button
''' stops the bell, writes the store's decision into autorizacaoLoja and saves it. FormClosing
''' refuses every close, including the window's own close button, while autorizacaoLoja is empty, so
''' the form normally closes only after a decision has been set and saved.
''' </summary>
Public Class frmAutorizacaoPedido
    ''' <summary>
    ''' The order that every handler reads and updates; the constructor sets it once.
    ''' </summary>
    Private _pedido As modelBrilatra.pedido

    Sub New(pedido As modelBrilatra.pedido)

        ' This call is required by the designer.
        InitializeComponent()
        _pedido = pedido
        ' TopMost keeps this form above other, non-topmost windows while it waits for a decision.
        Me.TopMost = True
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmAutorizacaoPedido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.lblNroPedido.Text = "#" & _pedido.codpedido.ToString
            Me.lblDataEntrega.Text = _pedido.data


            ' retirarNoLocal wins when both pickup flags are true. In either pickup case the
            ' address labels keep their designer text, and for retirarNoLocal lblvembuscar also
            ' keeps its designer text.
            If _pedido.retirarNoLocal = True Then

                Me.lblvembuscar.Visible = True
            ElseIf _pedido.retirarLocDef = True Then
                Me.lblvembuscar.Text = ":: Vem buscar  - " & _pedido.endLocEspecifico & " ::"
                Me.lblvembuscar.Visible = True
            Else
                Me.lblvembuscar.Visible = False


                ' With numero "120" and complemento "Apto 3" this gives "<endereco>, 120 - Apto
                ' 3". A blank complemento gives "<endereco>, 120". complemento must not be
                ' Nothing, because Trim would throw and send Load to its Catch.
                Me.lblEndereco.Text = _pedido.localidade.endereco & ", " & IIf(_pedido.localidade.complemento.Trim.Length > 0, _pedido.localidade.numero & " - " & _pedido.localidade.complemento, _pedido.localidade.numero)
                Me.lblBairro.Text = _pedido.localidade.bairro
                Me.lblReferencia.Text = _pedido.localidade.referencia
            End If

            ' Each item adds a five-column row (code, name, quantity, unit price, total), then
            ' optional Adc and Obs rows, then rows for its child items. The code column shows
            ' CODIGO_PDV when it is positive and otherwise codigo, so CODIGO_PDV 0 with codigo 57
            ' shows "57".
            For Each item As modelBrilatra.itemModel In _pedido.itens
                Me.dgvItens.Rows.Add(IIf(item.produto.CODIGO_PDV > 0, item.produto.CODIGO_PDV.ToString, item.codigo.ToString), item.produto.NOME, FormatNumber(item.qtd, 3), FormatCurrency(item.valor, 2), FormatCurrency(item.total, 2))

                If item.strAdicionais.Trim.Length > 0 Then
                    Me.dgvItens.Rows.Add("", "Adc: " & item.strAdicionais, "", "", "")
                    ' GetLastRow(Visible) returns the row just added, because new rows are
                    ' visible. Extra rows get a light blue background, dark blue text, height 15
                    ' and Arial 7.
                    Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.BackColor = Color.FromArgb(205, 222, 254)
                    Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.ForeColor = Color.DarkBlue
                    Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).Height = 15
                    Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.Font = New Font("Arial", 7)
                End If

                If item.obs.Trim().Length > 0 Then
                    Me.dgvItens.Rows.Add("", "Obs: " & item.obs, "", "", "")
                    Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.BackColor = Color.FromArgb(205, 222, 254)
                    Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.ForeColor = Color.DarkBlue
                    Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).Height = 15
                    Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.Font = New Font("Arial", 7)
                End If


                ' Each child's produto is replaced by a new produto filled by selecionarProdID
                ' from the store id and the child's codigo, so the child's name and PDV code come
                ' from that lookup. Child rows show the quantity but no prices.
                If Not IsNothing(item.itens) AndAlso item.itens.Count > 0 Then
                    For Each itemFilho As modelBrilatra.itemModel In item.itens
                        itemFilho.produto = New modelBrilatra.produto
                        itemFilho.produto.selecionarProdID(moduloGerenciador.estabBrilatra.id_estabelecimento, itemFilho.codigo, False, 0)

                        Me.dgvItens.Rows.Add(IIf(itemFilho.produto.CODIGO_PDV > 0, itemFilho.produto.CODIGO_PDV.ToString, itemFilho.codigo.ToString), itemFilho.produto.NOME, FormatNumber(itemFilho.qtd, 3), "", "")
                        Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.BackColor = Color.FromArgb(205, 222, 254)
                        Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.ForeColor = Color.DarkBlue
                        Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).Height = 15
                        Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.Font = New Font("Arial", 7)

                        If itemFilho.strAdicionais.Trim.Length > 0 Then
                            ' Leading spaces nest the child's extras under the child row. These
                            ' rows use a lighter background and the default text colour.
                            Me.dgvItens.Rows.Add("", "     Adc: " & itemFilho.strAdicionais, "", "", "")
                            Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.BackColor = Color.FromArgb(221, 231, 250)
                            Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).Height = 15
                            Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.Font = New Font("Arial", 7)
                        End If
                        If itemFilho.obs.Trim().Length > 0 Then
                            Me.dgvItens.Rows.Add("", "     Obs: " & itemFilho.obs, "", "", "")
                            Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.BackColor = Color.FromArgb(221, 231, 250)
                            Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).Height = 15
                            Me.dgvItens.Rows(Me.dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.Font = New Font("Arial", 7)
                        End If
                    Next
                End If

            Next
            ' Subtotal and fee are shown as plain numbers, and only the total carries the currency
            ' symbol.
            Me.lblSubTotal.Text = FormatNumber(_pedido.subtotal, 2)
            Me.lblTaxa.Text = FormatNumber(_pedido.taxa, 2)
            Me.lblTotal.Text = FormatCurrency(_pedido.total, 2)

            Me.pnlforma.Visible = True
            Me.lblValorPgto.Text = FormatNumber(_pedido.valorPgto, 2)


            ' The change panel stays hidden unless the payment is cash ("01") with troco above
            ' zero.
            Me.pnlTroco.Visible = False
            ' Only the first two characters of idFormaTaltatix pick the label. A code not listed
            ' keeps the designer text in lblFormaPgto.
            Select Case Mid(_pedido.forma.idFormaTaltatix, 1, 2)
                Case "01"
                    Me.lblFormaPgto.Text = "Dinheiro"
                    If _pedido.troco > 0 Then
                        Me.pnlTroco.Visible = True
                        Me.lblTroco.Text = FormatCurrency(_pedido.troco, 2)
                    End If
                Case "02"
                    Me.lblFormaPgto.Text = "Cheque"
                Case "04"
                    Me.lblFormaPgto.Text = "Vale"
                ' Codes 03 and 05 show the payment's own name in proper case, so "CARTAO DE
                ' CREDITO" becomes "Cartao De Credito".
                Case "05", "03"
                    Me.lblFormaPgto.Text = StrConv(_pedido.forma.nome, vbProperCase)
                Case "06"
                    Me.lblFormaPgto.Text = "Convênio"
                Case "08"
                    Me.lblFormaPgto.Text = "Cortesia"
            End Select

        Catch ex As Exception
            ' A failure leaves the form open with whatever was filled before the error. The
            ' message is both shown and logged.
            MsgBox("Erro ao carregar tela de autorização de Pedidos. Detalhes: " & ex.Message)
            moduloGerenciador.insereLog("Erro ao carregar tela de autorização de Pedidos. Detalhes: " & ex.Message)
        End Try
    End Sub

    Private Sub btnAceitar_Click(sender As Object, e As EventArgs) Handles btnAceitar.Click
        Try
            ' The bell stops before anything else, so it stays silent even if the save below
            ' fails.
            My.Computer.Audio.Stop()
            ' expirado is read only after this call with codpedido, so the check uses whatever
            ' state the call leaves in _pedido, not the copy given to the constructor.
            _pedido.selecionarPedidoGerenciador(_pedido.codpedido)

            If _pedido.expirado = False Then
                _pedido.autorizacaoLoja = "S"
                ' A False return is turned into an exception, so the Catch below resets the
                ' decision and logs the error.
                If _pedido.atualizarPedidoAutorizacaoLoja() Then
                    Me.Close()
                Else
                    Throw New Exception("Erro ao autorizacar pedido a operação não foi realizada")
                End If
            Else
                ' Nothing is saved here, and autorizacaoLoja keeps whatever value it already held,
                ' so whether the form can close depends on that value.
                MsgBox("NAO FOI POSSIVEL ACEITAR O PEDIDO, O PEDIDO ESTÁ EXPIRADO.", vbCritical)
            End If
        Catch ex As Exception
            ' Not saved: the order is still pending, so the window stays open.
            _pedido.autorizacaoLoja = ""
            MsgBox("Erro ao aceitar Pedido. Detalhes: " & ex.Message, vbCritical)
            moduloGerenciador.insereLog("Erro ao aceitar Pedido. Detalhes: " & ex.Message)
        End Try

    End Sub

    Private Sub btnRejeitar_Click(sender As Object, e As EventArgs) Handles btnRejeitar.Click
        Try
            My.Computer.Audio.Stop()
            ' Answering No leaves the order undecided, and the bell is not restarted.
            If MsgBox("Tem certeza que deseja rejeitar este pedido", vbYesNo) = MsgBoxResult.Yes Then
                Using rejeicao As New frmRejeicao
                    rejeicao.ShowDialog(Me)
                    ' A blank or whitespace-only reason cancels the rejection. The reason is
                    ' stored trimmed, and the rejection is saved through atualizarPedido, not the
                    ' method used for accepting.
                    If rejeicao.strMotivo.Trim.Length > 0 Then
                        _pedido.msgAutorizacao_rejeicao = rejeicao.strMotivo.Trim
                        _pedido.autorizacaoLoja = "N"
                        If _pedido.atualizarPedido() Then
                            Me.Close()
                        Else
                            Throw New Exception("Erro ao rejeitar pedido a operação não foi realizada")
                        End If

                    Else
                        MsgBox("Motivo não informado, operação cancelada", vbExclamation)
                    End If
                End Using
            End If
        Catch ex As Exception
            ' Not saved: the order is still pending, so the window stays open.
            _pedido.autorizacaoLoja = ""
            MsgBox("Erro ao rejeitar pedido. Detalhes: " & ex.Message, vbCritical)
            moduloGerenciador.insereLog("Erro ao rejeitar pedido. Detalhes: " & ex.Message)
        End Try
    End Sub

    Private Sub frmAutorizacaoPedido_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If IO.File.Exists(DiretorioAplicativo() & "\sino.wav") = True Then
            ' BackgroundLoop repeats the sound until either button handler calls Audio.Stop.
            My.Computer.Audio.Play(DiretorioAplicativo() & "\sino.wav", Microsoft.VisualBasic.AudioPlayMode.BackgroundLoop)
        Else
            ' Without the file the form still works, just with no sound.
            MsgBox("Arquivo sino.wav não encontrado, entre em contao com o fornecedor.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub frmAutorizacaoPedido_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The button handlers call Me.Close only after setting "S" or "N", so their close passes
        ' this check. Any other close attempt is cancelled while no decision is set.
        If _pedido.autorizacaoLoja = "" Then
            e.Cancel = True
        End If
    End Sub
End Class
