<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfiguracao))
        Me.cmbCaminho = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbUsaTaltatix = New System.Windows.Forms.ComboBox()
        Me.cmbCtrlFluxo = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbGuilhotina = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbNroColunas = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbPulo = New System.Windows.Forms.ComboBox()
        Me.lblPulo = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblNomeEstabelecimento = New System.Windows.Forms.Label()
        Me.lblIDestabelecimento = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ckSSL = New System.Windows.Forms.CheckBox()
        Me.ckEnviarEmail = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSenha = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtSMTP = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ckIniciarAuto = New System.Windows.Forms.CheckBox()
        Me.cmbAutorizacaoPedido = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtNromaq = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ckImprimirCodigo = New System.Windows.Forms.CheckBox()
        Me.ck2viacomandoEntrega = New System.Windows.Forms.CheckBox()
        Me.ckImprimirComando = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnExcluir = New System.Windows.Forms.Button()
        Me.btnSalvarHorario = New System.Windows.Forms.Button()
        Me.dgvHorario = New System.Windows.Forms.DataGridView()
        Me.idHorario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.diaSemana = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.horaInicio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.horaFim = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ckTerca = New System.Windows.Forms.CheckBox()
        Me.ckSegunda = New System.Windows.Forms.CheckBox()
        Me.ckQuarta = New System.Windows.Forms.CheckBox()
        Me.ckQuinta = New System.Windows.Forms.CheckBox()
        Me.ckSexta = New System.Windows.Forms.CheckBox()
        Me.CkSabado = New System.Windows.Forms.CheckBox()
        Me.CKDomingo = New System.Windows.Forms.CheckBox()
        Me.txtHoraFim = New System.Windows.Forms.MaskedTextBox()
        Me.txtHoraInicio = New System.Windows.Forms.MaskedTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblhorainicio = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvHorario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbCaminho
        '
        Me.cmbCaminho.FormattingEnabled = True
        Me.cmbCaminho.Items.AddRange(New Object() {"COM1", "COM2", "COM3", "COM4", "COM5", "LPT1", "LPT2", "LPT3", "LPT4", "LPT5", "", ""})
        Me.cmbCaminho.Location = New System.Drawing.Point(13, 122)
        Me.cmbCaminho.Name = "cmbCaminho"
        Me.cmbCaminho.Size = New System.Drawing.Size(168, 21)
        Me.cmbCaminho.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        Me.Label2.Location = New System.Drawing.Point(10, 106)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "caminho"
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Location = New System.Drawing.Point(379, 528)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(202, 35)
        Me.btnSalvar.TabIndex = 3
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Impressora"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(262, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Estabelecimento utiliza o sistema taltatix?"
        '
        'cmbUsaTaltatix
        '
        Me.cmbUsaTaltatix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUsaTaltatix.FormattingEnabled = True
        Me.cmbUsaTaltatix.Items.AddRange(New Object() {"S", "N"})
        Me.cmbUsaTaltatix.Location = New System.Drawing.Point(380, 15)
        Me.cmbUsaTaltatix.Name = "cmbUsaTaltatix"
        Me.cmbUsaTaltatix.Size = New System.Drawing.Size(155, 21)
        Me.cmbUsaTaltatix.TabIndex = 5
        '
        'cmbCtrlFluxo
        '
        Me.cmbCtrlFluxo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCtrlFluxo.FormattingEnabled = True
        Me.cmbCtrlFluxo.Items.AddRange(New Object() {"S", "N"})
        Me.cmbCtrlFluxo.Location = New System.Drawing.Point(408, 122)
        Me.cmbCtrlFluxo.Name = "cmbCtrlFluxo"
        Me.cmbCtrlFluxo.Size = New System.Drawing.Size(62, 21)
        Me.cmbCtrlFluxo.TabIndex = 18
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DimGray
        Me.Label11.Location = New System.Drawing.Point(405, 105)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Ctrl. de Fluxo"
        '
        'cmbGuilhotina
        '
        Me.cmbGuilhotina.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGuilhotina.FormattingEnabled = True
        Me.cmbGuilhotina.Items.AddRange(New Object() {"S", "N"})
        Me.cmbGuilhotina.Location = New System.Drawing.Point(336, 122)
        Me.cmbGuilhotina.Name = "cmbGuilhotina"
        Me.cmbGuilhotina.Size = New System.Drawing.Size(62, 21)
        Me.cmbGuilhotina.TabIndex = 16
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DimGray
        Me.Label10.Location = New System.Drawing.Point(333, 105)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Guilhotina"
        '
        'cmbNroColunas
        '
        Me.cmbNroColunas.FormattingEnabled = True
        Me.cmbNroColunas.Items.AddRange(New Object() {"40", "42", "48", "80", ""})
        Me.cmbNroColunas.Location = New System.Drawing.Point(264, 122)
        Me.cmbNroColunas.Name = "cmbNroColunas"
        Me.cmbNroColunas.Size = New System.Drawing.Size(62, 21)
        Me.cmbNroColunas.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DimGray
        Me.Label9.Location = New System.Drawing.Point(261, 105)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Nro Colunas"
        '
        'cmbPulo
        '
        Me.cmbPulo.FormattingEnabled = True
        Me.cmbPulo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", ""})
        Me.cmbPulo.Location = New System.Drawing.Point(192, 122)
        Me.cmbPulo.Name = "cmbPulo"
        Me.cmbPulo.Size = New System.Drawing.Size(62, 21)
        Me.cmbPulo.TabIndex = 6
        '
        'lblPulo
        '
        Me.lblPulo.AutoSize = True
        Me.lblPulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPulo.ForeColor = System.Drawing.Color.DimGray
        Me.lblPulo.Location = New System.Drawing.Point(190, 105)
        Me.lblPulo.Name = "lblPulo"
        Me.lblPulo.Size = New System.Drawing.Size(28, 13)
        Me.lblPulo.TabIndex = 7
        Me.lblPulo.Text = "Pulo"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 20)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Nome:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(14, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 15)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "ID Estabelecimento:"
        '
        'lblNomeEstabelecimento
        '
        Me.lblNomeEstabelecimento.AutoSize = True
        Me.lblNomeEstabelecimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeEstabelecimento.Location = New System.Drawing.Point(63, 13)
        Me.lblNomeEstabelecimento.Name = "lblNomeEstabelecimento"
        Me.lblNomeEstabelecimento.Size = New System.Drawing.Size(153, 20)
        Me.lblNomeEstabelecimento.TabIndex = 3
        Me.lblNomeEstabelecimento.Text = "Restaurante Brilatra"
        '
        'lblIDestabelecimento
        '
        Me.lblIDestabelecimento.AutoSize = True
        Me.lblIDestabelecimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIDestabelecimento.Location = New System.Drawing.Point(150, 34)
        Me.lblIDestabelecimento.Name = "lblIDestabelecimento"
        Me.lblIDestabelecimento.Size = New System.Drawing.Size(21, 15)
        Me.lblIDestabelecimento.TabIndex = 8
        Me.lblIDestabelecimento.Text = "10"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ckSSL)
        Me.GroupBox1.Controls.Add(Me.ckEnviarEmail)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtSenha)
        Me.GroupBox1.Controls.Add(Me.txtEmail)
        Me.GroupBox1.Controls.Add(Me.txtSMTP)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 129)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(563, 177)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuração Email"
        '
        'ckSSL
        '
        Me.ckSSL.AutoSize = True
        Me.ckSSL.Location = New System.Drawing.Point(386, 85)
        Me.ckSSL.Name = "ckSSL"
        Me.ckSSL.Size = New System.Drawing.Size(84, 17)
        Me.ckSSL.TabIndex = 15
        Me.ckSSL.Text = "Habilita SSL"
        Me.ckSSL.UseVisualStyleBackColor = True
        '
        'ckEnviarEmail
        '
        Me.ckEnviarEmail.AutoSize = True
        Me.ckEnviarEmail.Location = New System.Drawing.Point(14, 33)
        Me.ckEnviarEmail.Name = "ckEnviarEmail"
        Me.ckEnviarEmail.Size = New System.Drawing.Size(285, 17)
        Me.ckEnviarEmail.TabIndex = 14
        Me.ckEnviarEmail.Text = "Enviar e-mail de notificação de recebimento de pedido "
        Me.ckEnviarEmail.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(280, 119)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 15)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Senha"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(11, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 15)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Email"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(10, 65)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 15)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Servidor SMTP"
        '
        'txtSenha
        '
        Me.txtSenha.Location = New System.Drawing.Point(280, 137)
        Me.txtSenha.Name = "txtSenha"
        Me.txtSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSenha.Size = New System.Drawing.Size(188, 20)
        Me.txtSenha.TabIndex = 2
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(14, 137)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(250, 20)
        Me.txtEmail.TabIndex = 1
        '
        'txtSMTP
        '
        Me.txtSMTP.Location = New System.Drawing.Point(14, 83)
        Me.txtSMTP.Name = "txtSMTP"
        Me.txtSMTP.Size = New System.Drawing.Size(353, 20)
        Me.txtSMTP.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(19, 61)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(608, 608)
        Me.TabControl1.TabIndex = 10
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ckIniciarAuto)
        Me.TabPage1.Controls.Add(Me.cmbAutorizacaoPedido)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.btnSalvar)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(600, 582)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Geral"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ckIniciarAuto
        '
        Me.ckIniciarAuto.AutoSize = True
        Me.ckIniciarAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckIniciarAuto.Location = New System.Drawing.Point(21, 486)
        Me.ckIniciarAuto.Name = "ckIniciarAuto"
        Me.ckIniciarAuto.Size = New System.Drawing.Size(340, 20)
        Me.ckIniciarAuto.TabIndex = 20
        Me.ckIniciarAuto.Text = "Iniciar Gerenciador automaticamente com o windows"
        Me.ckIniciarAuto.UseVisualStyleBackColor = True
        '
        'cmbAutorizacaoPedido
        '
        Me.cmbAutorizacaoPedido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAutorizacaoPedido.FormattingEnabled = True
        Me.cmbAutorizacaoPedido.Items.AddRange(New Object() {"S", "N"})
        Me.cmbAutorizacaoPedido.Location = New System.Drawing.Point(257, 97)
        Me.cmbAutorizacaoPedido.Name = "cmbAutorizacaoPedido"
        Me.cmbAutorizacaoPedido.Size = New System.Drawing.Size(77, 21)
        Me.cmbAutorizacaoPedido.TabIndex = 16
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(19, 102)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(232, 16)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Exibir tela de Autorização de Pedido?"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtNromaq)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.cmbUsaTaltatix)
        Me.GroupBox4.Location = New System.Drawing.Point(22, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(562, 83)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Integração Taltatix"
        '
        'txtNromaq
        '
        Me.txtNromaq.Location = New System.Drawing.Point(235, 49)
        Me.txtNromaq.Name = "txtNromaq"
        Me.txtNromaq.Size = New System.Drawing.Size(76, 20)
        Me.txtNromaq.TabIndex = 15
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(12, 50)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(114, 16)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Numero Maquina:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ckImprimirCodigo)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.ck2viacomandoEntrega)
        Me.GroupBox3.Controls.Add(Me.cmbCtrlFluxo)
        Me.GroupBox3.Controls.Add(Me.ckImprimirComando)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.cmbCaminho)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.cmbGuilhotina)
        Me.GroupBox3.Controls.Add(Me.lblPulo)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.cmbPulo)
        Me.GroupBox3.Controls.Add(Me.cmbNroColunas)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(21, 318)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(563, 161)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Configurações Impressão"
        '
        'ckImprimirCodigo
        '
        Me.ckImprimirCodigo.AutoSize = True
        Me.ckImprimirCodigo.Location = New System.Drawing.Point(13, 59)
        Me.ckImprimirCodigo.Name = "ckImprimirCodigo"
        Me.ckImprimirCodigo.Size = New System.Drawing.Size(265, 17)
        Me.ckImprimirCodigo.TabIndex = 20
        Me.ckImprimirCodigo.Text = "imprimir codigo do produto no comando de entrega"
        Me.ckImprimirCodigo.UseVisualStyleBackColor = True
        '
        'ck2viacomandoEntrega
        '
        Me.ck2viacomandoEntrega.AutoSize = True
        Me.ck2viacomandoEntrega.Location = New System.Drawing.Point(193, 30)
        Me.ck2viacomandoEntrega.Name = "ck2viacomandoEntrega"
        Me.ck2viacomandoEntrega.Size = New System.Drawing.Size(195, 17)
        Me.ck2viacomandoEntrega.TabIndex = 19
        Me.ck2viacomandoEntrega.Text = "Imprimir 2ª Via Comando de Entrega"
        Me.ck2viacomandoEntrega.UseVisualStyleBackColor = True
        '
        'ckImprimirComando
        '
        Me.ckImprimirComando.AutoSize = True
        Me.ckImprimirComando.Location = New System.Drawing.Point(13, 30)
        Me.ckImprimirComando.Name = "ckImprimirComando"
        Me.ckImprimirComando.Size = New System.Drawing.Size(164, 17)
        Me.ckImprimirComando.TabIndex = 15
        Me.ckImprimirComando.Text = "Imprimir Comando de Entrega"
        Me.ckImprimirComando.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnExcluir)
        Me.TabPage2.Controls.Add(Me.btnSalvarHorario)
        Me.TabPage2.Controls.Add(Me.dgvHorario)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.txtHoraFim)
        Me.TabPage2.Controls.Add(Me.txtHoraInicio)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.lblhorainicio)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(600, 582)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Horario Funcionamento"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnExcluir
        '
        Me.btnExcluir.BackColor = System.Drawing.Color.LightCoral
        Me.btnExcluir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcluir.Location = New System.Drawing.Point(304, 375)
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(107, 39)
        Me.btnExcluir.TabIndex = 18
        Me.btnExcluir.Text = "Excluir"
        Me.btnExcluir.UseVisualStyleBackColor = False
        '
        'btnSalvarHorario
        '
        Me.btnSalvarHorario.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.btnSalvarHorario.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvarHorario.Location = New System.Drawing.Point(420, 375)
        Me.btnSalvarHorario.Name = "btnSalvarHorario"
        Me.btnSalvarHorario.Size = New System.Drawing.Size(157, 39)
        Me.btnSalvarHorario.TabIndex = 17
        Me.btnSalvarHorario.Text = "Salvar"
        Me.btnSalvarHorario.UseVisualStyleBackColor = False
        '
        'dgvHorario
        '
        Me.dgvHorario.AllowUserToAddRows = False
        Me.dgvHorario.AllowUserToDeleteRows = False
        Me.dgvHorario.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHorario.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.idHorario, Me.diaSemana, Me.horaInicio, Me.horaFim})
        Me.dgvHorario.Location = New System.Drawing.Point(25, 102)
        Me.dgvHorario.Name = "dgvHorario"
        Me.dgvHorario.ReadOnly = True
        Me.dgvHorario.Size = New System.Drawing.Size(552, 247)
        Me.dgvHorario.TabIndex = 16
        '
        'idHorario
        '
        Me.idHorario.HeaderText = ""
        Me.idHorario.Name = "idHorario"
        Me.idHorario.ReadOnly = True
        Me.idHorario.Visible = False
        '
        'diaSemana
        '
        Me.diaSemana.HeaderText = "Dia Semana"
        Me.diaSemana.Name = "diaSemana"
        Me.diaSemana.ReadOnly = True
        Me.diaSemana.Width = 210
        '
        'horaInicio
        '
        Me.horaInicio.HeaderText = "Hora inicio"
        Me.horaInicio.Name = "horaInicio"
        Me.horaInicio.ReadOnly = True
        Me.horaInicio.Width = 120
        '
        'horaFim
        '
        Me.horaFim.HeaderText = "Hora Fim"
        Me.horaFim.Name = "horaFim"
        Me.horaFim.ReadOnly = True
        Me.horaFim.Width = 120
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ckTerca)
        Me.GroupBox2.Controls.Add(Me.ckSegunda)
        Me.GroupBox2.Controls.Add(Me.ckQuarta)
        Me.GroupBox2.Controls.Add(Me.ckQuinta)
        Me.GroupBox2.Controls.Add(Me.ckSexta)
        Me.GroupBox2.Controls.Add(Me.CkSabado)
        Me.GroupBox2.Controls.Add(Me.CKDomingo)
        Me.GroupBox2.Location = New System.Drawing.Point(23, 30)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(328, 46)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Dias semana"
        '
        'ckTerca
        '
        Me.ckTerca.AutoSize = True
        Me.ckTerca.Location = New System.Drawing.Point(57, 19)
        Me.ckTerca.Name = "ckTerca"
        Me.ckTerca.Size = New System.Drawing.Size(33, 17)
        Me.ckTerca.TabIndex = 1
        Me.ckTerca.Text = "T"
        Me.ckTerca.UseVisualStyleBackColor = True
        '
        'ckSegunda
        '
        Me.ckSegunda.AutoSize = True
        Me.ckSegunda.Location = New System.Drawing.Point(12, 19)
        Me.ckSegunda.Name = "ckSegunda"
        Me.ckSegunda.Size = New System.Drawing.Size(33, 17)
        Me.ckSegunda.TabIndex = 0
        Me.ckSegunda.Text = "S"
        Me.ckSegunda.UseVisualStyleBackColor = True
        '
        'ckQuarta
        '
        Me.ckQuarta.AutoSize = True
        Me.ckQuarta.Location = New System.Drawing.Point(102, 19)
        Me.ckQuarta.Name = "ckQuarta"
        Me.ckQuarta.Size = New System.Drawing.Size(34, 17)
        Me.ckQuarta.TabIndex = 2
        Me.ckQuarta.Text = "Q"
        Me.ckQuarta.UseVisualStyleBackColor = True
        '
        'ckQuinta
        '
        Me.ckQuinta.AutoSize = True
        Me.ckQuinta.Location = New System.Drawing.Point(148, 19)
        Me.ckQuinta.Name = "ckQuinta"
        Me.ckQuinta.Size = New System.Drawing.Size(34, 17)
        Me.ckQuinta.TabIndex = 3
        Me.ckQuinta.Text = "Q"
        Me.ckQuinta.UseVisualStyleBackColor = True
        '
        'ckSexta
        '
        Me.ckSexta.AutoSize = True
        Me.ckSexta.Location = New System.Drawing.Point(194, 19)
        Me.ckSexta.Name = "ckSexta"
        Me.ckSexta.Size = New System.Drawing.Size(33, 17)
        Me.ckSexta.TabIndex = 4
        Me.ckSexta.Text = "S"
        Me.ckSexta.UseVisualStyleBackColor = True
        '
        'CkSabado
        '
        Me.CkSabado.AutoSize = True
        Me.CkSabado.Location = New System.Drawing.Point(239, 19)
        Me.CkSabado.Name = "CkSabado"
        Me.CkSabado.Size = New System.Drawing.Size(33, 17)
        Me.CkSabado.TabIndex = 5
        Me.CkSabado.Text = "S"
        Me.CkSabado.UseVisualStyleBackColor = True
        '
        'CKDomingo
        '
        Me.CKDomingo.AutoSize = True
        Me.CKDomingo.Location = New System.Drawing.Point(284, 19)
        Me.CKDomingo.Name = "CKDomingo"
        Me.CKDomingo.Size = New System.Drawing.Size(34, 17)
        Me.CKDomingo.TabIndex = 6
        Me.CKDomingo.Text = "D"
        Me.CKDomingo.UseVisualStyleBackColor = True
        '
        'txtHoraFim
        '
        Me.txtHoraFim.Location = New System.Drawing.Point(506, 55)
        Me.txtHoraFim.Mask = "00:00"
        Me.txtHoraFim.Name = "txtHoraFim"
        Me.txtHoraFim.Size = New System.Drawing.Size(71, 20)
        Me.txtHoraFim.TabIndex = 14
        Me.txtHoraFim.ValidatingType = GetType(Date)
        '
        'txtHoraInicio
        '
        Me.txtHoraInicio.Location = New System.Drawing.Point(400, 55)
        Me.txtHoraInicio.Mask = "00:00"
        Me.txtHoraInicio.Name = "txtHoraInicio"
        Me.txtHoraInicio.Size = New System.Drawing.Size(71, 20)
        Me.txtHoraInicio.TabIndex = 13
        Me.txtHoraInicio.ValidatingType = GetType(Date)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(503, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Hora Fim"
        '
        'lblhorainicio
        '
        Me.lblhorainicio.AutoSize = True
        Me.lblhorainicio.Location = New System.Drawing.Point(397, 39)
        Me.lblhorainicio.Name = "lblhorainicio"
        Me.lblhorainicio.Size = New System.Drawing.Size(57, 13)
        Me.lblhorainicio.TabIndex = 9
        Me.lblhorainicio.Text = "Hora inicio"
        '
        'frmConfiguracao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(651, 681)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblIDestabelecimento)
        Me.Controls.Add(Me.lblNomeEstabelecimento)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfiguracao"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.dgvHorario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmbCaminho As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbUsaTaltatix As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCtrlFluxo As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbGuilhotina As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbNroColunas As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbPulo As System.Windows.Forms.ComboBox
    Friend WithEvents lblPulo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblNomeEstabelecimento As System.Windows.Forms.Label
    Friend WithEvents lblIDestabelecimento As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ckEnviarEmail As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSenha As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtSMTP As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ckTerca As System.Windows.Forms.CheckBox
    Friend WithEvents ckSegunda As System.Windows.Forms.CheckBox
    Friend WithEvents ckQuarta As System.Windows.Forms.CheckBox
    Friend WithEvents ckQuinta As System.Windows.Forms.CheckBox
    Friend WithEvents ckSexta As System.Windows.Forms.CheckBox
    Friend WithEvents CkSabado As System.Windows.Forms.CheckBox
    Friend WithEvents CKDomingo As System.Windows.Forms.CheckBox
    Friend WithEvents txtHoraFim As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtHoraInicio As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblhorainicio As System.Windows.Forms.Label
    Friend WithEvents btnSalvarHorario As System.Windows.Forms.Button
    Friend WithEvents dgvHorario As System.Windows.Forms.DataGridView
    Friend WithEvents idHorario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents diaSemana As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents horaInicio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents horaFim As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnExcluir As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ck2viacomandoEntrega As System.Windows.Forms.CheckBox
    Friend WithEvents ckImprimirComando As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNromaq As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbAutorizacaoPedido As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ckIniciarAuto As System.Windows.Forms.CheckBox
    Friend WithEvents ckImprimirCodigo As System.Windows.Forms.CheckBox
    Friend WithEvents ckSSL As System.Windows.Forms.CheckBox
End Class
