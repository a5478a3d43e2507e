' Shows one order's progress through received, production, delivery and concluded, and lets the
' user advance it one step. The constructor paints the form from the order's stage flags: green
' stage labels, stage times, and the track bar at 2, 1 or 0. The button asks the order's
' AlteraStatus to advance it, repaints from the new flags, and writes a status word to the order's
' label in the main form's order panel before closing. Each order is matched to that label by the
' name "lblStatus" followed by its codpedido.
Imports modelBrilatra

Public Class frmAndamento

    Dim _pedido As pedido

    Sub New(pedido As pedido)

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()
        _pedido = pedido
        Me.Label5.Text = _pedido.data.ToString()

        ' These checks run in order, so a later stage overwrites the button text and track bar
        ' value. For example, an order with producao and entrega set ends with "CONCLUIDO" on the
        ' button and the bar at 1.
        If (_pedido.producao) Then
            Me.Label2.BackColor = Color.ForestGreen
            Me.btProxAndamento.Text = "SAIU P/ ENTREGA"
            Me.Label6.Text = _pedido.dataProducao.ToString()
            Me.Label6.Visible = True
            Me.TrackBar1.Value = 2
        End If
        If (_pedido.entrega) Then
            Me.Label3.BackColor = Color.ForestGreen
            Me.btProxAndamento.Text = "CONCLUIDO"
            Me.Label7.Text = _pedido.dataEntrega.ToString()
            Me.Label7.Visible = True
            Me.TrackBar1.Value = 1
        End If
        If (_pedido.concluido) Then
            Me.Label4.BackColor = Color.ForestGreen
            Me.TrackBar1.Value = 0
            Me.Label8.Text = _pedido.dataConcluido.ToString()
            Me.Label8.Visible = True
            Me.btProxAndamento.Enabled = False
        End If
    End Sub

    Private Sub btProxAndamento_Click(sender As Object, e As EventArgs) Handles btProxAndamento.Click

        ' For a concluded order the click does nothing and the form stays open. The constructor
        ' has already disabled the button in that case.
        If (Not _pedido.concluido) Then
            ' This stays "RECEBIDO" if AlteraStatus sets no stage flag. When it returns False the
            ' list keeps the stage it shows.
            Dim status As String = "RECEBIDO"
            If (_pedido.AlteraStatus(_pedido)) Then
                Me.Label5.Text = _pedido.data.ToString()

                ' Flags are tested from the last stage back, so the furthest stage reached wins.
                ' That branch also paints every earlier stage's label and time.
                If (_pedido.concluido) Then
                    Me.Label2.BackColor = Color.ForestGreen
                    Me.Label3.BackColor = Color.ForestGreen
                    Me.Label4.BackColor = Color.ForestGreen

                    Me.Label6.Text = _pedido.dataProducao.ToString()
                    Me.Label6.Visible = True
                    Me.Label7.Text = _pedido.dataEntrega.ToString()
                    Me.Label7.Visible = True
                    Me.Label8.Text = _pedido.dataConcluido.ToString()
                    Me.Label8.Visible = True

                    Me.TrackBar1.Value = 0
                    Me.btProxAndamento.Enabled = False
                    Me.btProxAndamento.Text = "CONCLUIDO"

                    status = "FINALIZADO"
                ElseIf (_pedido.entrega) Then
                    Me.Label2.BackColor = Color.ForestGreen
                    Me.Label3.BackColor = Color.ForestGreen

                    Me.Label6.Text = _pedido.dataProducao.ToString()
                    Me.Label6.Visible = True
                    Me.Label7.Text = _pedido.dataEntrega.ToString()
                    Me.Label7.Visible = True

                    Me.TrackBar1.Value = 1
                    Me.btProxAndamento.Text = "CONCLUIDO"

                    status = "SAIU P/ ENTREGA"
                ElseIf (_pedido.producao) Then
                    Me.Label2.BackColor = Color.ForestGreen
                    Me.btProxAndamento.Text = "SAIU P/ ENTREGA"
                    Me.Label6.Text = _pedido.dataProducao.ToString()
                    Me.Label6.Visible = True
                    Me.TrackBar1.Value = 2

                    status = "EM PRODUÇÃO"
                End If
            Else
                status = frmPrincipal.FlpanelPedidos.Controls.Find("lblStatus" & _pedido.codpedido, True).First().Text
            End If
            ' Controls.Find searches nested controls too. First() throws if the main panel has no
            ' control with this name.
            frmPrincipal.FlpanelPedidos.Controls.Find("lblStatus" & _pedido.codpedido, True).First().Text = status
            ' Only "FINALIZADO" recolours the order's panel. Other stages change only the label
            ' text.
            If (status = "FINALIZADO") Then
                frmPrincipal.FlpanelPedidos.Controls.Find("pnlStatus" & _pedido.codpedido, True).First().BackColor = Color.ForestGreen
            End If
            Me.Close()
        End If

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll


    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub nrPedido_Click(sender As Object, e As EventArgs) Handles nrPedido.Click
        ' The order number is filled in only when the label is clicked, not when the form is
        ' built.
        nrPedido.Text = _pedido.codpedido.ToString()
    End Sub

    Private Sub lbRecebido_Click(sender As Object, e As EventArgs) Handles lbRecebido.Click

    End Sub

    Private Sub Label9_Click(sender As Object, e As EventArgs)

    End Sub
End Class
