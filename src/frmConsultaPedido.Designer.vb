<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaPedido
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNroPedido = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblvembuscar = New System.Windows.Forms.Label()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.lblComplemento = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblDataEntrega = New System.Windows.Forms.Label()
        Me.lblCel = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblFone = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblBairro = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblEndereco = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblCliente = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.pnl100 = New System.Windows.Forms.Panel()
        Me.lblPgtoOnline = New System.Windows.Forms.Label()
        Me.pnlforma = New System.Windows.Forms.Panel()
        Me.lblValorPgto = New System.Windows.Forms.Label()
        Me.lblFormaPgto = New System.Windows.Forms.Label()
        Me.pnlTroco = New System.Windows.Forms.Panel()
        Me.lblTroco = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTaxa = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.dgvItens = New System.Windows.Forms.DataGridView()
        Me.codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.qtd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.precouni = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.precoTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.obs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.adicionais = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnl100.SuspendLayout()
        Me.pnlforma.SuspendLayout()
        Me.pnlTroco.SuspendLayout()
        CType(Me.dgvItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(6, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(18, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pedido: "
        '
        'lblNroPedido
        '
        Me.lblNroPedido.AutoSize = True
        Me.lblNroPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNroPedido.ForeColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(6, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.lblNroPedido.Location = New System.Drawing.Point(104, 9)
        Me.lblNroPedido.Name = "lblNroPedido"
        Me.lblNroPedido.Size = New System.Drawing.Size(72, 25)
        Me.lblNroPedido.TabIndex = 1
        Me.lblNroPedido.Text = "10000"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lblvembuscar)
        Me.Panel1.Controls.Add(Me.lblReferencia)
        Me.Panel1.Controls.Add(Me.lblComplemento)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.lblDataEntrega)
        Me.Panel1.Controls.Add(Me.lblCel)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.lblFone)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.lblBairro)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.lblEndereco)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lblCliente)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblNroPedido)
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(633, 178)
        Me.Panel1.TabIndex = 2
        '
        'lblvembuscar
        '
        Me.lblvembuscar.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(6, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.lblvembuscar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblvembuscar.ForeColor = System.Drawing.Color.White
        Me.lblvembuscar.Location = New System.Drawing.Point(5, 86)
        Me.lblvembuscar.Name = "lblvembuscar"
        Me.lblvembuscar.Size = New System.Drawing.Size(618, 26)
        Me.lblvembuscar.TabIndex = 31
        Me.lblvembuscar.Text = "Vem buscar"
        Me.lblvembuscar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblvembuscar.Visible = False
        '
        'lblReferencia
        '
        Me.lblReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReferencia.ForeColor = System.Drawing.Color.Black
        Me.lblReferencia.Location = New System.Drawing.Point(459, 141)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(164, 24)
        Me.lblReferencia.TabIndex = 21
        Me.lblReferencia.Text = "referencia"
        '
        'lblComplemento
        '
        Me.lblComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComplemento.ForeColor = System.Drawing.Color.Black
        Me.lblComplemento.Location = New System.Drawing.Point(20, 141)
        Me.lblComplemento.Name = "lblComplemento"
        Me.lblComplemento.Size = New System.Drawing.Size(385, 24)
        Me.lblComplemento.TabIndex = 20
        Me.lblComplemento.Text = "bloco a"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Gray
        Me.Label8.Location = New System.Drawing.Point(460, 122)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Referência"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Gray
        Me.Label10.Location = New System.Drawing.Point(21, 122)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(74, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Complemento:"
        '
        'lblDataEntrega
        '
        Me.lblDataEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataEntrega.ForeColor = System.Drawing.Color.DimGray
        Me.lblDataEntrega.Location = New System.Drawing.Point(201, 11)
        Me.lblDataEntrega.Name = "lblDataEntrega"
        Me.lblDataEntrega.Size = New System.Drawing.Size(167, 25)
        Me.lblDataEntrega.TabIndex = 17
        Me.lblDataEntrega.Text = "27/01/2016 23:23"
        Me.lblDataEntrega.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCel
        '
        Me.lblCel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCel.ForeColor = System.Drawing.Color.Black
        Me.lblCel.Location = New System.Drawing.Point(458, 58)
        Me.lblCel.Name = "lblCel"
        Me.lblCel.Size = New System.Drawing.Size(156, 24)
        Me.lblCel.TabIndex = 15
        Me.lblCel.Text = "90000-0000"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Gray
        Me.Label15.Location = New System.Drawing.Point(459, 43)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 13)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Celular:"
        '
        'lblFone
        '
        Me.lblFone.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFone.ForeColor = System.Drawing.Color.Black
        Me.lblFone.Location = New System.Drawing.Point(276, 58)
        Me.lblFone.Name = "lblFone"
        Me.lblFone.Size = New System.Drawing.Size(179, 24)
        Me.lblFone.TabIndex = 11
        Me.lblFone.Text = "3000-0000"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Gray
        Me.Label11.Location = New System.Drawing.Point(277, 43)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Fone:"
        '
        'lblBairro
        '
        Me.lblBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBairro.ForeColor = System.Drawing.Color.Black
        Me.lblBairro.Location = New System.Drawing.Point(458, 98)
        Me.lblBairro.Name = "lblBairro"
        Me.lblBairro.Size = New System.Drawing.Size(191, 24)
        Me.lblBairro.TabIndex = 9
        Me.lblBairro.Text = "Bairro Exemplo"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Gray
        Me.Label9.Location = New System.Drawing.Point(459, 83)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Bairro:"
        '
        'lblEndereco
        '
        Me.lblEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndereco.ForeColor = System.Drawing.Color.Black
        Me.lblEndereco.Location = New System.Drawing.Point(19, 98)
        Me.lblEndereco.Name = "lblEndereco"
        Me.lblEndereco.Size = New System.Drawing.Size(412, 24)
        Me.lblEndereco.TabIndex = 5
        Me.lblEndereco.Text = "Rua Exemplo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Gray
        Me.Label5.Location = New System.Drawing.Point(20, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Endereço:"
        '
        'lblCliente
        '
        Me.lblCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCliente.ForeColor = System.Drawing.Color.Black
        Me.lblCliente.Location = New System.Drawing.Point(19, 58)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(179, 24)
        Me.lblCliente.TabIndex = 3
        Me.lblCliente.Text = "Fulano de Tal"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(20, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Cliente:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Gray
        Me.Label13.Location = New System.Drawing.Point(625, 28)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(35, 13)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Email:"
        Me.Label13.Visible = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.BackColor = System.Drawing.Color.Green
        Me.btnImprimir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnImprimir.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnImprimir.FlatAppearance.BorderSize = 0
        Me.btnImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImprimir.ForeColor = System.Drawing.Color.White
        Me.btnImprimir.Location = New System.Drawing.Point(361, 147)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(254, 42)
        Me.btnImprimir.TabIndex = 6
        Me.btnImprimir.Text = "IMPRIMIR"
        Me.btnImprimir.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.pnl100)
        Me.Panel3.Controls.Add(Me.btnImprimir)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.lblTaxa)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.lblTotal)
        Me.Panel3.Location = New System.Drawing.Point(1, 489)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(640, 200)
        Me.Panel3.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.Orange
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(11, 147)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(344, 42)
        Me.Button1.TabIndex = 30
        Me.Button1.Text = "ANDAMENTO"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'pnl100
        '
        Me.pnl100.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnl100.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnl100.Controls.Add(Me.lblPgtoOnline)
        Me.pnl100.Controls.Add(Me.pnlforma)
        Me.pnl100.Controls.Add(Me.pnlTroco)
        Me.pnl100.Location = New System.Drawing.Point(12, 30)
        Me.pnl100.Name = "pnl100"
        Me.pnl100.Size = New System.Drawing.Size(351, 107)
        Me.pnl100.TabIndex = 29
        '
        'lblPgtoOnline
        '
        Me.lblPgtoOnline.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(6, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.lblPgtoOnline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPgtoOnline.ForeColor = System.Drawing.Color.White
        Me.lblPgtoOnline.Location = New System.Drawing.Point(14, 10)
        Me.lblPgtoOnline.Name = "lblPgtoOnline"
        Me.lblPgtoOnline.Size = New System.Drawing.Size(320, 27)
        Me.lblPgtoOnline.TabIndex = 27
        Me.lblPgtoOnline.Text = "$  Online"
        Me.lblPgtoOnline.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPgtoOnline.Visible = False
        '
        'pnlforma
        '
        Me.pnlforma.Controls.Add(Me.lblValorPgto)
        Me.pnlforma.Controls.Add(Me.lblFormaPgto)
        Me.pnlforma.Location = New System.Drawing.Point(14, 4)
        Me.pnlforma.Name = "pnlforma"
        Me.pnlforma.Size = New System.Drawing.Size(320, 37)
        Me.pnlforma.TabIndex = 30
        '
        'lblValorPgto
        '
        Me.lblValorPgto.BackColor = System.Drawing.Color.Transparent
        Me.lblValorPgto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorPgto.ForeColor = System.Drawing.Color.Black
        Me.lblValorPgto.Location = New System.Drawing.Point(206, 3)
        Me.lblValorPgto.Name = "lblValorPgto"
        Me.lblValorPgto.Size = New System.Drawing.Size(107, 25)
        Me.lblValorPgto.TabIndex = 24
        Me.lblValorPgto.Text = "R$ 200,00"
        Me.lblValorPgto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFormaPgto
        '
        Me.lblFormaPgto.BackColor = System.Drawing.Color.Transparent
        Me.lblFormaPgto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPgto.ForeColor = System.Drawing.Color.Black
        Me.lblFormaPgto.Location = New System.Drawing.Point(8, 5)
        Me.lblFormaPgto.Name = "lblFormaPgto"
        Me.lblFormaPgto.Size = New System.Drawing.Size(206, 20)
        Me.lblFormaPgto.TabIndex = 23
        Me.lblFormaPgto.Text = "MASTER CREDITO"
        '
        'pnlTroco
        '
        Me.pnlTroco.BackColor = System.Drawing.Color.Transparent
        Me.pnlTroco.Controls.Add(Me.lblTroco)
        Me.pnlTroco.Controls.Add(Me.Label7)
        Me.pnlTroco.Location = New System.Drawing.Point(14, 47)
        Me.pnlTroco.Name = "pnlTroco"
        Me.pnlTroco.Size = New System.Drawing.Size(320, 48)
        Me.pnlTroco.TabIndex = 28
        Me.pnlTroco.Visible = False
        '
        'lblTroco
        '
        Me.lblTroco.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTroco.ForeColor = System.Drawing.Color.Black
        Me.lblTroco.Location = New System.Drawing.Point(201, 11)
        Me.lblTroco.Name = "lblTroco"
        Me.lblTroco.Size = New System.Drawing.Size(111, 25)
        Me.lblTroco.TabIndex = 26
        Me.lblTroco.Text = "R$ 50,00"
        Me.lblTroco.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(3, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 24)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Troco"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(388, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 20)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Taxa:"
        '
        'lblTaxa
        '
        Me.lblTaxa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTaxa.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaxa.ForeColor = System.Drawing.Color.Black
        Me.lblTaxa.Location = New System.Drawing.Point(479, 10)
        Me.lblTaxa.Name = "lblTaxa"
        Me.lblTaxa.Size = New System.Drawing.Size(126, 25)
        Me.lblTaxa.TabIndex = 22
        Me.lblTaxa.Text = "R$ 150,00"
        Me.lblTaxa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(11, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(163, 20)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Forma de Pagamento"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(387, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 25)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Total: "
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.Color.Black
        Me.lblTotal.Location = New System.Drawing.Point(465, 47)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(152, 25)
        Me.lblTotal.TabIndex = 19
        Me.lblTotal.Text = "R$ 150,00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgvItens
        '
        Me.dgvItens.AllowUserToAddRows = False
        Me.dgvItens.AllowUserToDeleteRows = False
        Me.dgvItens.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvItens.BackgroundColor = System.Drawing.Color.White
        Me.dgvItens.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvItens.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.dgvItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.codigo, Me.nome, Me.qtd, Me.precouni, Me.precoTotal, Me.obs, Me.adicionais})
        Me.dgvItens.Location = New System.Drawing.Point(6, 271)
        Me.dgvItens.Name = "dgvItens"
        Me.dgvItens.ReadOnly = True
        Me.dgvItens.RowHeadersVisible = False
        Me.dgvItens.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvItens.Size = New System.Drawing.Size(620, 212)
        Me.dgvItens.TabIndex = 0
        '
        'codigo
        '
        Me.codigo.HeaderText = "Codigo"
        Me.codigo.Name = "codigo"
        Me.codigo.ReadOnly = True
        Me.codigo.Width = 70
        '
        'nome
        '
        Me.nome.HeaderText = "Nome"
        Me.nome.Name = "nome"
        Me.nome.ReadOnly = True
        Me.nome.Width = 195
        '
        'qtd
        '
        Me.qtd.HeaderText = "Qtd."
        Me.qtd.Name = "qtd"
        Me.qtd.ReadOnly = True
        Me.qtd.Width = 70
        '
        'precouni
        '
        Me.precouni.HeaderText = "$Uni."
        Me.precouni.Name = "precouni"
        Me.precouni.ReadOnly = True
        Me.precouni.Width = 70
        '
        'precoTotal
        '
        Me.precoTotal.HeaderText = "$Total"
        Me.precoTotal.Name = "precoTotal"
        Me.precoTotal.ReadOnly = True
        Me.precoTotal.Width = 70
        '
        'obs
        '
        Me.obs.HeaderText = "Obs."
        Me.obs.Name = "obs"
        Me.obs.ReadOnly = True
        Me.obs.Width = 235
        '
        'adicionais
        '
        Me.adicionais.HeaderText = "Adicionais"
        Me.adicionais.Name = "adicionais"
        Me.adicionais.ReadOnly = True
        Me.adicionais.Width = 235
        '
        'frmConsultaPedido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(630, 690)
        Me.Controls.Add(Me.dgvItens)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConsultaPedido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Consulta Pedido"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnl100.ResumeLayout(False)
        Me.pnlforma.ResumeLayout(False)
        Me.pnlTroco.ResumeLayout(False)
        Me.pnlTroco.PerformLayout()
        CType(Me.dgvItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents lblNroPedido As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblDataEntrega As Label
    Friend WithEvents lblCel As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents lblFone As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lblBairro As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblEndereco As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblCliente As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnImprimir As Button
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblTotal As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblTaxa As Label
    Friend WithEvents lblPgtoOnline As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblTroco As Label
    Friend WithEvents lblFormaPgto As Label
    Friend WithEvents lblValorPgto As Label
    Friend WithEvents pnlTroco As Panel
    Friend WithEvents pnl100 As Panel
    Friend WithEvents pnlforma As Panel
    Friend WithEvents lblvembuscar As Label
    Friend WithEvents dgvItens As DataGridView
    Friend WithEvents codigo As DataGridViewTextBoxColumn
    Friend WithEvents nome As DataGridViewTextBoxColumn
    Friend WithEvents qtd As DataGridViewTextBoxColumn
    Friend WithEvents precouni As DataGridViewTextBoxColumn
    Friend WithEvents precoTotal As DataGridViewTextBoxColumn
    Friend WithEvents obs As DataGridViewTextBoxColumn
    Friend WithEvents adicionais As DataGridViewTextBoxColumn
    Friend WithEvents lblReferencia As Label
    Friend WithEvents lblComplemento As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Button1 As Button
End Class
