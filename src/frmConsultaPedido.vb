' Shows a read-only summary of the order passed to the constructor. The Load handler fills the
' labels with customer, pickup or delivery address, totals and payment details. It also fills the
' item grid, adding a smaller row for each combo sub-item. The Shown handler plays a chime. The
' print button passes the same order to frmPrincipal.imprimirComandoEntrega, and Button1 opens
' frmAndamento on it.
Imports modelBrilatra

Public Class frmConsultaPedido
    ''' <summary>
    ''' Set only in the constructor and read by every handler, so it must not be Nothing by the time
    ''' Load runs.
    ''' </summary>
    Dim _pedido As pedido

    Public Sub New(pedido As pedido)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _pedido = pedido
    End Sub

    Private Sub frmConsultaPedido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any exception is shown and logged. Controls filled before the failure keep their new
        ' values, and the rest keep their designer values.
        Try
            lblNroPedido.Text = _pedido.codpedido
            lblDataEntrega.Text = _pedido.data
            lblCliente.Text = _pedido.cliente.nome
            lblFone.Text = _pedido.cliente.tel
            lblCel.Text = _pedido.cliente.cel

            'ENDEREÇO COMPLETO DO CLIENTE
            lblComplemento.Text = _pedido.cliente.complemento
            lblReferencia.Text = _pedido.cliente.referencia


        'SE PEDIDO FOR PARA RETIRAR NO LOCAL
        If _pedido.estabelecimento.status = False Then
            Button1.Visible = False
        End If

        ' Three exclusive cases: pickup at the store shows the label as designed, and pickup at a
        ' defined place appends endLocEspecifico. Otherwise it is a delivery, and only then are
        ' the address labels filled.
        If _pedido.retirarNoLocal = True Then
            lblvembuscar.Visible = True
        Else
            If _pedido.retirarLocDef = True Then
                lblvembuscar.Text = "Vem Buscar - " & _pedido.endLocEspecifico
                lblvembuscar.Visible = True
            Else
                lblvembuscar.Visible = False

                'SE NÃO FOR PARA RETIRAR NO LOCAL, MOSTRA O ENDEREÇO
                lblEndereco.Text = _pedido.localidade.endereco & ", " & _pedido.localidade.numero
                lblBairro.Text = _pedido.localidade.bairro
            End If


        End If

            For Each item As itemModel In _pedido.itens

                ' The code column uses CODIGO_PDV when it is positive, else CODIGO; for example,
                ' CODIGO_PDV 0 and CODIGO 17 show 17. IIf evaluates both branches before choosing.
                dgvItens.Rows.Add({IIf(item.produto.CODIGO_PDV > 0, item.produto.CODIGO_PDV, item.produto.CODIGO), item.produto.NOME, FormatNumber(item.qtd, 3), FormatCurrency(item.valor, 2), FormatCurrency(item.total, 2), item.obs, item.strAdicionais})

                ' GetLastRow(Visible) locates the row just added, so each styling line relies on
                ' the new row being the last visible one.
                dgvItens.Rows(dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.BackColor = Color.WhiteSmoke
                dgvItens.Rows(dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.SelectionBackColor = Color.LightGray
                dgvItens.Rows(dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.ForeColor = Color.Black
                dgvItens.Rows(dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).Height = 15
                dgvItens.Rows(dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.Font = New Font("Arial", 10)

                ' Combo sub-items, when present, get their own rows directly beneath their parent
                ' row.
                If IsNothing(item.itens) = False Then
                    If item.itens.Count > 0 Then

                        For Each itemCombo As itemModel In item.itens

                            ' The sub-item's produto is replaced by a fresh one loaded by its
                            ' codigo, which changes the order object held by the caller too.
                            itemCombo.produto = New modelBrilatra.produto
                            itemCombo.produto.selecionarProdID(estabBrilatra.id_estabelecimento, itemCombo.codigo, False, 0)

                            ' Price and total stay blank, and the fallback code is the sub-item's
                            ' codigo. A 7-point font sets these rows apart from the 10-point
                            ' parent rows.
                            dgvItens.Rows.Add({IIf(itemCombo.produto.CODIGO_PDV > 0, itemCombo.produto.CODIGO_PDV.ToString, itemCombo.codigo.ToString), itemCombo.produto.NOME, FormatNumber(itemCombo.qtd, 3), "", "", itemCombo.obs, itemCombo.strAdicionais})

                            dgvItens.Rows(dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.BackColor = Color.WhiteSmoke
                            dgvItens.Rows(dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.SelectionBackColor = Color.LightGray
                            dgvItens.Rows(dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.ForeColor = Color.Black
                            dgvItens.Rows(dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).Height = 15
                            dgvItens.Rows(dgvItens.Rows.GetLastRow(DataGridViewElementStates.Visible)).DefaultCellStyle.Font = New Font("Arial", 7)

                        Next

                    End If

                End If

            Next


            lblTaxa.Text = FormatCurrency(_pedido.taxa, 2)
            lblTotal.Text = FormatCurrency(_pedido.total, 2)

            lblPgtoOnline.Visible = False
            If _pedido.pgtoOnline = True Then
                lblPgtoOnline.Visible = True
            End If

            ' The change panel starts hidden and is shown only for cash with a positive troco.
            pnlTroco.Visible = False
            pnlforma.Visible = True


            ' valorPgto is formatted as a plain two-decimal number, not as currency like taxa and
            ' total.
            lblValorPgto.Text = FormatNumber(_pedido.valorPgto, 2)
            ' The payment label is chosen by the first two characters of idFormaTaltatix. Codes not
            ' listed here leave the label with its designer text.
            Select Case Mid(_pedido.forma.idFormaTaltatix, 1, 2)
                Case "01"
                    lblFormaPgto.Text = "Dinheiro"

                    If _pedido.troco > 0 Then
                        pnlTroco.Visible = True
                        lblTroco.Text = FormatCurrency(_pedido.troco, 2)
                    End If

                Case "02"
                    lblFormaPgto.Text = "Cheque"
                Case "04"
                    lblFormaPgto.Text = "Vale"
                Case "05", "03"
                    ' For these codes the label comes from the payment form's own name in proper
                    ' case, e.g. "CARTAO" becomes "Cartao".
                    lblFormaPgto.Text = StrConv(_pedido.forma.nome, VbStrConv.ProperCase)
                Case "06"
                    lblFormaPgto.Text = "Convênio"
                Case "08"
                    lblFormaPgto.Text = "Cortesia"

            End Select

        Catch ex As Exception
            MsgBox("Erro ao carregar tela de autorização de Pedidos. Detalhes: " & ex.Message)
            insereLog("Erro ao carregar tela de autorização de Pedidos. Detalhes: " & ex.Message)
        End Try
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Try
            ' Print errors are shown as critical messages and logged.
            frmPrincipal.imprimirComandoEntrega(_pedido, False)
        Catch ex As Exception
            MsgBox("Erro ao imprimir comando entrega " & ex.Message, MsgBoxStyle.Critical)
            insereLog("Erro ao imprimir comando entrega " & ex.Message)
        End Try
    End Sub

    Private Sub frmConsultaPedido_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'SOM
        If IO.File.Exists(DiretorioAplicativo() & "\sino.wav") Then
            My.Computer.Audio.Play(DiretorioAplicativo() & "\sino.wav", AudioPlayMode.Background)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' ShowDialog blocks this form until frmAndamento closes.
        Dim frm As New frmAndamento(_pedido)
        frm.ShowDialog()
    End Sub
End Class
