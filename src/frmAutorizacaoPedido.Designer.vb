<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutorizacaoPedido
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNroPedido = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblvembuscar = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.lblEndereco = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblBairro = New System.Windows.Forms.Label()
        Me.lblDataEntrega = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgvItens = New System.Windows.Forms.DataGridView()
        Me.codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.qtd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.precouni = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.precoTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAceitar = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnlforma = New System.Windows.Forms.Panel()
        Me.lblValorPgto = New System.Windows.Forms.Label()
        Me.lblFormaPgto = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblSubTotal = New System.Windows.Forms.Label()
        Me.pnl100 = New System.Windows.Forms.Panel()
        Me.pnlTroco = New System.Windows.Forms.Panel()
        Me.lblTroco = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTaxa = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.btnRejeitar = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.pnlforma.SuspendLayout()
        Me.pnl100.SuspendLayout()
        Me.pnlTroco.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(18, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pedido: "
        '
        'lblNroPedido
        '
        Me.lblNroPedido.AutoSize = True
        Me.lblNroPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNroPedido.ForeColor = System.Drawing.Color.Red
        Me.lblNroPedido.Location = New System.Drawing.Point(103, 19)
        Me.lblNroPedido.Name = "lblNroPedido"
        Me.lblNroPedido.Size = New System.Drawing.Size(72, 25)
        Me.lblNroPedido.TabIndex = 1
        Me.lblNroPedido.Text = "10000"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.lblDataEntrega)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblNroPedido)
        Me.Panel1.Location = New System.Drawing.Point(0, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(714, 153)
        Me.Panel1.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblvembuscar)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.lblReferencia)
        Me.Panel4.Controls.Add(Me.lblEndereco)
        Me.Panel4.Controls.Add(Me.Label10)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.lblBairro)
        Me.Panel4.Location = New System.Drawing.Point(2, 56)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(714, 86)
        Me.Panel4.TabIndex = 20
        '
        'lblvembuscar
        '
        Me.lblvembuscar.BackColor = System.Drawing.Color.Transparent
        Me.lblvembuscar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblvembuscar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblvembuscar.ForeColor = System.Drawing.Color.Black
        Me.lblvembuscar.Location = New System.Drawing.Point(0, 0)
        Me.lblvembuscar.Name = "lblvembuscar"
        Me.lblvembuscar.Size = New System.Drawing.Size(714, 86)
        Me.lblvembuscar.TabIndex = 31
        Me.lblvembuscar.Text = ":: Vem buscar ::"
        Me.lblvembuscar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblvembuscar.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Gray
        Me.Label5.Location = New System.Drawing.Point(19, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Endereço:"
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoEllipsis = True
        Me.lblReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReferencia.ForeColor = System.Drawing.Color.Black
        Me.lblReferencia.Location = New System.Drawing.Point(18, 55)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(615, 25)
        Me.lblReferencia.TabIndex = 19
        Me.lblReferencia.Text = "referencia"
        '
        'lblEndereco
        '
        Me.lblEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndereco.ForeColor = System.Drawing.Color.Black
        Me.lblEndereco.Location = New System.Drawing.Point(18, 19)
        Me.lblEndereco.Name = "lblEndereco"
        Me.lblEndereco.Size = New System.Drawing.Size(412, 24)
        Me.lblEndereco.TabIndex = 5
        Me.lblEndereco.Text = "Rua das Palmeiras"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Gray
        Me.Label10.Location = New System.Drawing.Point(19, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Referencia:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Gray
        Me.Label9.Location = New System.Drawing.Point(455, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(32, 12)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Bairro:"
        '
        'lblBairro
        '
        Me.lblBairro.AutoEllipsis = True
        Me.lblBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBairro.ForeColor = System.Drawing.Color.Black
        Me.lblBairro.Location = New System.Drawing.Point(454, 19)
        Me.lblBairro.Name = "lblBairro"
        Me.lblBairro.Size = New System.Drawing.Size(236, 24)
        Me.lblBairro.TabIndex = 9
        Me.lblBairro.Text = "Bairro Exemplo"
        '
        'lblDataEntrega
        '
        Me.lblDataEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataEntrega.ForeColor = System.Drawing.Color.DimGray
        Me.lblDataEntrega.Location = New System.Drawing.Point(545, 4)
        Me.lblDataEntrega.Name = "lblDataEntrega"
        Me.lblDataEntrega.Size = New System.Drawing.Size(167, 25)
        Me.lblDataEntrega.TabIndex = 17
        Me.lblDataEntrega.Text = "27/01/2016 23:23"
        Me.lblDataEntrega.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel2.Controls.Add(Me.dgvItens)
        Me.Panel2.ForeColor = System.Drawing.Color.Black
        Me.Panel2.Location = New System.Drawing.Point(0, 152)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(714, 227)
        Me.Panel2.TabIndex = 3
        '
        'dgvItens
        '
        Me.dgvItens.AllowUserToAddRows = False
        Me.dgvItens.AllowUserToDeleteRows = False
        Me.dgvItens.BackgroundColor = System.Drawing.Color.LightSteelBlue
        Me.dgvItens.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvItens.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.codigo, Me.nome, Me.qtd, Me.precouni, Me.precoTotal})
        Me.dgvItens.Location = New System.Drawing.Point(21, 2)
        Me.dgvItens.Name = "dgvItens"
        Me.dgvItens.ReadOnly = True
        Me.dgvItens.RowHeadersVisible = False
        Me.dgvItens.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvItens.Size = New System.Drawing.Size(669, 219)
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
        Me.nome.Width = 360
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
        '
        'btnAceitar
        '
        Me.btnAceitar.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnAceitar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAceitar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAceitar.Location = New System.Drawing.Point(492, 591)
        Me.btnAceitar.Name = "btnAceitar"
        Me.btnAceitar.Size = New System.Drawing.Size(198, 42)
        Me.btnAceitar.TabIndex = 6
        Me.btnAceitar.Text = "Aceitar"
        Me.btnAceitar.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.pnlforma)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.lblSubTotal)
        Me.Panel3.Controls.Add(Me.pnl100)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.lblTaxa)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.lblTotal)
        Me.Panel3.Location = New System.Drawing.Point(21, 380)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(669, 198)
        Me.Panel3.TabIndex = 7
        '
        'pnlforma
        '
        Me.pnlforma.Controls.Add(Me.lblValorPgto)
        Me.pnlforma.Controls.Add(Me.lblFormaPgto)
        Me.pnlforma.Location = New System.Drawing.Point(293, 121)
        Me.pnlforma.Name = "pnlforma"
        Me.pnlforma.Size = New System.Drawing.Size(371, 24)
        Me.pnlforma.TabIndex = 30
        '
        'lblValorPgto
        '
        Me.lblValorPgto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorPgto.ForeColor = System.Drawing.Color.White
        Me.lblValorPgto.Location = New System.Drawing.Point(265, 3)
        Me.lblValorPgto.Name = "lblValorPgto"
        Me.lblValorPgto.Size = New System.Drawing.Size(107, 25)
        Me.lblValorPgto.TabIndex = 24
        Me.lblValorPgto.Text = "R$ 200,00"
        Me.lblValorPgto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFormaPgto
        '
        Me.lblFormaPgto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPgto.ForeColor = System.Drawing.Color.White
        Me.lblFormaPgto.Location = New System.Drawing.Point(0, 6)
        Me.lblFormaPgto.Name = "lblFormaPgto"
        Me.lblFormaPgto.Size = New System.Drawing.Size(228, 20)
        Me.lblFormaPgto.TabIndex = 23
        Me.lblFormaPgto.Text = "MASTER CREDITO"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(293, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 20)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "SubTotal"
        '
        'lblSubTotal
        '
        Me.lblSubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTotal.ForeColor = System.Drawing.Color.White
        Me.lblSubTotal.Location = New System.Drawing.Point(540, 6)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(126, 25)
        Me.lblSubTotal.TabIndex = 31
        Me.lblSubTotal.Text = "150,00"
        Me.lblSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl100
        '
        Me.pnl100.BackColor = System.Drawing.Color.Transparent
        Me.pnl100.Controls.Add(Me.pnlTroco)
        Me.pnl100.Location = New System.Drawing.Point(292, 118)
        Me.pnl100.Name = "pnl100"
        Me.pnl100.Size = New System.Drawing.Size(377, 70)
        Me.pnl100.TabIndex = 29
        '
        'pnlTroco
        '
        Me.pnlTroco.Controls.Add(Me.lblTroco)
        Me.pnlTroco.Controls.Add(Me.Label7)
        Me.pnlTroco.Location = New System.Drawing.Point(1, 32)
        Me.pnlTroco.Name = "pnlTroco"
        Me.pnlTroco.Size = New System.Drawing.Size(371, 31)
        Me.pnlTroco.TabIndex = 28
        Me.pnlTroco.Visible = False
        '
        'lblTroco
        '
        Me.lblTroco.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTroco.ForeColor = System.Drawing.Color.White
        Me.lblTroco.Location = New System.Drawing.Point(261, 3)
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
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(1, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 24)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Troco"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(293, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 20)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Taxa:"
        '
        'lblTaxa
        '
        Me.lblTaxa.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaxa.ForeColor = System.Drawing.Color.White
        Me.lblTaxa.Location = New System.Drawing.Point(540, 31)
        Me.lblTaxa.Name = "lblTaxa"
        Me.lblTaxa.Size = New System.Drawing.Size(126, 25)
        Me.lblTaxa.TabIndex = 22
        Me.lblTaxa.Text = "0,00"
        Me.lblTaxa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label6.Location = New System.Drawing.Point(294, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(127, 15)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Forma de Pagamento"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(293, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 25)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Total: "
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.ForeColor = System.Drawing.Color.Yellow
        Me.lblTotal.Location = New System.Drawing.Point(517, 60)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(152, 25)
        Me.lblTotal.TabIndex = 19
        Me.lblTotal.Text = "R$ 150,00"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnRejeitar
        '
        Me.btnRejeitar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnRejeitar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRejeitar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRejeitar.Location = New System.Drawing.Point(318, 591)
        Me.btnRejeitar.Name = "btnRejeitar"
        Me.btnRejeitar.Size = New System.Drawing.Size(147, 42)
        Me.btnRejeitar.TabIndex = 8
        Me.btnRejeitar.Text = "Rejeitar"
        Me.btnRejeitar.UseVisualStyleBackColor = False
        '
        'frmAutorizacaoPedido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(714, 678)
        Me.Controls.Add(Me.btnRejeitar)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.btnAceitar)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutorizacaoPedido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Autorização Pedido"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlforma.ResumeLayout(False)
        Me.pnl100.ResumeLayout(False)
        Me.pnlTroco.ResumeLayout(False)
        Me.pnlTroco.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents lblNroPedido As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblDataEntrega As Label
    Friend WithEvents lblBairro As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblEndereco As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents dgvItens As DataGridView
    Friend WithEvents btnAceitar As Button
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblTotal As Label
    Friend WithEvents btnRejeitar As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents lblTaxa As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblTroco As Label
    Friend WithEvents lblFormaPgto As Label
    Friend WithEvents lblValorPgto As Label
    Friend WithEvents pnlTroco As Panel
    Friend WithEvents pnl100 As Panel
    Friend WithEvents pnlforma As Panel
    Friend WithEvents lblvembuscar As Label
    Friend WithEvents lblReferencia As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lblSubTotal As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents codigo As DataGridViewTextBoxColumn
    Friend WithEvents nome As DataGridViewTextBoxColumn
    Friend WithEvents qtd As DataGridViewTextBoxColumn
    Friend WithEvents precouni As DataGridViewTextBoxColumn
    Friend WithEvents precoTotal As DataGridViewTextBoxColumn
End Class
