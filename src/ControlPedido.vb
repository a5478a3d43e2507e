''' <summary>
''' Shows one order as a clickable card with its number, date and time, client name, phone and a
''' status label. The constructor fills the labels from the order it receives and keeps that order
''' for the click handler. On Load, every label and panel is wired so that hovering changes the card
''' background and clicking opens the order through frmPrincipal.
''' </summary>
Public Class ControlPedido
    Public Property CPCodPedido As Integer
    Dim pedido As modelBrilatra.pedido
    Public Sub New(p As modelBrilatra.pedido)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.pedido = p
        Me.lblNumPedido.Text = "#" & p.codpedido
        Me.lblData.Text = FormatDateTime(p.data, DateFormat.ShortDate) & " " & FormatDateTime(p.data, DateFormat.ShortTime)
        Me.lblNome.Text = p.cliente.nome
        Me.lblFone.Text = p.cliente.tel

        ' The order code makes the names unique per card, so order 42 gets "lblStatus42" and
        ' "pnlStatus42".
        Me.lblStatus.Name = "lblStatus" & pedido.codpedido
        Me.pnlStatus.Name = "pnlStatus" & pedido.codpedido

        ' The flags are checked in sequence and later ones overwrite earlier ones. An order that
        ' is both in production and concluded shows "FINALIZADO" on a green panel. With no flag
        ' set, the label keeps its designer text.
        If pedido.producao = True Then Me.lblStatus.Text = "EM PRODUCAO"
        If pedido.entrega = True Then Me.lblStatus.Text = "SAIU P/ ENTREGA"
        If pedido.concluido = True Then
            Me.pnlStatus.BackColor = System.Drawing.Color.ForestGreen
            Me.lblStatus.Text = "FINALIZADO"
        End If

        Me.CPCodPedido = pedido.codpedido
    End Sub

    ''' <summary>
    ''' Each call attaches another full set of handlers, so it is called once, from Load.
    ''' </summary>
    Public Sub addHandlerFunc()
        'primeiro selecionar pedido e depois abrir o formguia do pedido
        AddHandler Me.lblNumPedido.MouseEnter, AddressOf selecao
        AddHandler Me.lblData.MouseEnter, AddressOf selecao
        AddHandler Me.lblNome.MouseEnter, AddressOf selecao
        AddHandler Me.lblFone.MouseEnter, AddressOf selecao
        AddHandler Me.pnlFundo.MouseEnter, AddressOf selecao
        AddHandler Me.pnlStatus.MouseEnter, AddressOf selecao
        AddHandler Me.lblStatus.MouseEnter, AddressOf selecao

        AddHandler Me.lblNumPedido.MouseLeave, AddressOf selecao_original
        AddHandler Me.lblData.MouseLeave, AddressOf selecao_original
        AddHandler Me.lblNome.MouseLeave, AddressOf selecao_original
        AddHandler Me.lblFone.MouseLeave, AddressOf selecao_original
        AddHandler Me.pnlFundo.MouseLeave, AddressOf selecao_original
        AddHandler Me.pnlStatus.MouseLeave, AddressOf selecao_original
        AddHandler Me.lblStatus.MouseLeave, AddressOf selecao_original

        ' A click lands on whichever child is under the cursor, so each child is wired to open the
        ' order.
        AddHandler Me.lblNumPedido.Click, AddressOf Pedido_click
        AddHandler Me.lblData.Click, AddressOf Pedido_click
        AddHandler Me.lblNome.Click, AddressOf Pedido_click
        AddHandler Me.lblFone.Click, AddressOf Pedido_click
        AddHandler Me.pnlFundo.Click, AddressOf Pedido_click
        AddHandler Me.pnlStatus.Click, AddressOf Pedido_click
        AddHandler Me.lblStatus.Click, AddressOf Pedido_click
    End Sub
    ''' <summary>
    ''' No parameters are declared; VB's relaxed delegate conversion still lets this method handle
    ''' the events.
    ''' </summary>
    Private Sub selecao()
        Me.pnlFundo.BackColor = System.Drawing.SystemColors.Control
    End Sub

    Private Sub selecao_original()
        Me.pnlFundo.BackColor = System.Drawing.SystemColors.ButtonHighlight
    End Sub

    Private Sub ControlPedido_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        addHandlerFunc()
    End Sub

    Sub Pedido_click()
        'abrir o pedido selecionado
        frmPrincipal.frmConsultaPedido(Me.pedido)
    End Sub
End Class
