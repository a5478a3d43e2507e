<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrincipal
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrincipal))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TimerImportarPedido = New System.Windows.Forms.Timer(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TimerMovimento = New System.Windows.Forms.Timer(Me.components)
        Me.txtDataInicial = New System.Windows.Forms.MaskedTextBox()
        Me.txtDataFinal = New System.Windows.Forms.MaskedTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnData = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.rdTelefone = New System.Windows.Forms.RadioButton()
        Me.rdEndereco = New System.Windows.Forms.RadioButton()
        Me.rdCliente = New System.Windows.Forms.RadioButton()
        Me.rdNpedido = New System.Windows.Forms.RadioButton()
        Me.txtPesquisa = New System.Windows.Forms.TextBox()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MotivosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblLoja = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblStatusLoja = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.PnlDadosPedidos = New System.Windows.Forms.Panel()
        Me.FlpanelPedidos = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PctboxExportacao = New System.Windows.Forms.PictureBox()
        Me.PctBoxConfig = New System.Windows.Forms.PictureBox()
        Me.PctboxInicio = New System.Windows.Forms.PictureBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblTotalPedidos = New System.Windows.Forms.Label()
        Me.lblTotalFaturamento = New System.Windows.Forms.Label()
        Me.TimerCallCenter = New System.Windows.Forms.Timer(Me.components)
        Me.visualizar = New System.Windows.Forms.DataGridViewImageColumn()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.FlpanelPedidos.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctboxExportacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctBoxConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctboxInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TimerImportarPedido
        '
        Me.TimerImportarPedido.Enabled = True
        Me.TimerImportarPedido.Interval = 10000
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Location = New System.Drawing.Point(7, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 15)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Data Inicial"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DimGray
        Me.Label4.Location = New System.Drawing.Point(127, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 15)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Data final"
        '
        'TimerMovimento
        '
        Me.TimerMovimento.Enabled = True
        Me.TimerMovimento.Interval = 120000
        '
        'txtDataInicial
        '
        Me.txtDataInicial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataInicial.Location = New System.Drawing.Point(10, 32)
        Me.txtDataInicial.Mask = "00/00/0000"
        Me.txtDataInicial.Name = "txtDataInicial"
        Me.txtDataInicial.Size = New System.Drawing.Size(100, 20)
        Me.txtDataInicial.TabIndex = 1
        Me.txtDataInicial.ValidatingType = GetType(Date)
        '
        'txtDataFinal
        '
        Me.txtDataFinal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataFinal.Location = New System.Drawing.Point(131, 32)
        Me.txtDataFinal.Mask = "00/00/0000"
        Me.txtDataFinal.Name = "txtDataFinal"
        Me.txtDataFinal.Size = New System.Drawing.Size(100, 20)
        Me.txtDataFinal.TabIndex = 2
        Me.txtDataFinal.ValidatingType = GetType(Date)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDataFinal)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtDataInicial)
        Me.GroupBox1.Controls.Add(Me.btnData)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(298, 60)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Data"
        Me.GroupBox1.Visible = False
        '
        'btnData
        '
        Me.btnData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnData.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(6, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.btnData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnData.ForeColor = System.Drawing.Color.White
        Me.btnData.Location = New System.Drawing.Point(239, 19)
        Me.btnData.Name = "btnData"
        Me.btnData.Size = New System.Drawing.Size(51, 34)
        Me.btnData.TabIndex = 3
        Me.btnData.Text = "OK"
        Me.btnData.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnSearch)
        Me.GroupBox2.Controls.Add(Me.rdTelefone)
        Me.GroupBox2.Controls.Add(Me.rdEndereco)
        Me.GroupBox2.Controls.Add(Me.rdCliente)
        Me.GroupBox2.Controls.Add(Me.rdNpedido)
        Me.GroupBox2.Controls.Add(Me.txtPesquisa)
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.ForeColor = System.Drawing.Color.DimGray
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(971, 93)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Pesquisa"
        Me.GroupBox2.Visible = False
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(6, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(839, 20)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(119, 44)
        Me.btnSearch.TabIndex = 17
        Me.btnSearch.Text = "PESQUISAR"
        Me.btnSearch.UseVisualStyleBackColor = False
        Me.btnSearch.Visible = False
        '
        'rdTelefone
        '
        Me.rdTelefone.AutoSize = True
        Me.rdTelefone.ForeColor = System.Drawing.Color.DimGray
        Me.rdTelefone.Location = New System.Drawing.Point(577, 58)
        Me.rdTelefone.Name = "rdTelefone"
        Me.rdTelefone.Size = New System.Drawing.Size(67, 17)
        Me.rdTelefone.TabIndex = 20
        Me.rdTelefone.Text = "Telefone"
        Me.rdTelefone.UseVisualStyleBackColor = True
        Me.rdTelefone.Visible = False
        '
        'rdEndereco
        '
        Me.rdEndereco.AutoSize = True
        Me.rdEndereco.ForeColor = System.Drawing.Color.DimGray
        Me.rdEndereco.Location = New System.Drawing.Point(487, 58)
        Me.rdEndereco.Name = "rdEndereco"
        Me.rdEndereco.Size = New System.Drawing.Size(71, 17)
        Me.rdEndereco.TabIndex = 19
        Me.rdEndereco.Text = "Endereco"
        Me.rdEndereco.UseVisualStyleBackColor = True
        Me.rdEndereco.Visible = False
        '
        'rdCliente
        '
        Me.rdCliente.AutoSize = True
        Me.rdCliente.ForeColor = System.Drawing.Color.DimGray
        Me.rdCliente.Location = New System.Drawing.Point(413, 58)
        Me.rdCliente.Name = "rdCliente"
        Me.rdCliente.Size = New System.Drawing.Size(57, 17)
        Me.rdCliente.TabIndex = 19
        Me.rdCliente.Text = "Cliente"
        Me.rdCliente.UseVisualStyleBackColor = True
        Me.rdCliente.Visible = False
        '
        'rdNpedido
        '
        Me.rdNpedido.AutoSize = True
        Me.rdNpedido.Checked = True
        Me.rdNpedido.ForeColor = System.Drawing.Color.DimGray
        Me.rdNpedido.Location = New System.Drawing.Point(318, 57)
        Me.rdNpedido.Name = "rdNpedido"
        Me.rdNpedido.Size = New System.Drawing.Size(78, 17)
        Me.rdNpedido.TabIndex = 18
        Me.rdNpedido.TabStop = True
        Me.rdNpedido.Text = "Nro Pedido"
        Me.rdNpedido.UseVisualStyleBackColor = True
        Me.rdNpedido.Visible = False
        '
        'txtPesquisa
        '
        Me.txtPesquisa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPesquisa.Location = New System.Drawing.Point(317, 20)
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(516, 20)
        Me.txtPesquisa.TabIndex = 17
        Me.txtPesquisa.Visible = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipTitle = "Gerenciador Brilatra"
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Gerenciador Brilatra"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.MotivosToolStripMenuItem, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(177, 48)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.ToolStripMenuItem1.Text = "Abrir Gerenciador"
        '
        'MotivosToolStripMenuItem
        '
        Me.MotivosToolStripMenuItem.Name = "MotivosToolStripMenuItem"
        Me.MotivosToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.MotivosToolStripMenuItem.Text = "Motivos"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(176, 22)
        Me.ToolStripMenuItem2.Text = "Fechar Gerenciador"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(6, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lblLoja)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(972, 43)
        Me.Panel1.TabIndex = 0
        '
        'lblLoja
        '
        Me.lblLoja.AutoSize = True
        Me.lblLoja.BackColor = System.Drawing.Color.Transparent
        Me.lblLoja.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoja.ForeColor = System.Drawing.SystemColors.Window
        Me.lblLoja.Location = New System.Drawing.Point(121, 11)
        Me.lblLoja.Name = "lblLoja"
        Me.lblLoja.Size = New System.Drawing.Size(125, 24)
        Me.lblLoja.TabIndex = 8
        Me.lblLoja.Text = "Carregando..."
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(6, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.Panel2.Controls.Add(Me.lblStatusLoja)
        Me.Panel2.Location = New System.Drawing.Point(789, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(176, 37)
        Me.Panel2.TabIndex = 7
        '
        'lblStatusLoja
        '
        Me.lblStatusLoja.AutoSize = True
        Me.lblStatusLoja.BackColor = System.Drawing.Color.Transparent
        Me.lblStatusLoja.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusLoja.Location = New System.Drawing.Point(41, 8)
        Me.lblStatusLoja.Name = "lblStatusLoja"
        Me.lblStatusLoja.Size = New System.Drawing.Size(125, 24)
        Me.lblStatusLoja.TabIndex = 0
        Me.lblStatusLoja.Text = "Carregando..."
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = Global.GerenciadorBrilatra.My.Resources.Resources.logocallcenter
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(97, 46)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 978.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(56, -3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 8.682171!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(978, 49)
        Me.TableLayoutPanel2.TabIndex = 18
        '
        'PnlDadosPedidos
        '
        Me.PnlDadosPedidos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PnlDadosPedidos.BackColor = System.Drawing.Color.White
        Me.PnlDadosPedidos.Location = New System.Drawing.Point(392, 43)
        Me.PnlDadosPedidos.Name = "PnlDadosPedidos"
        Me.PnlDadosPedidos.Size = New System.Drawing.Size(638, 695)
        Me.PnlDadosPedidos.TabIndex = 1
        '
        'FlpanelPedidos
        '
        Me.FlpanelPedidos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FlpanelPedidos.AutoScroll = True
        Me.FlpanelPedidos.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.FlpanelPedidos.Controls.Add(Me.GroupBox2)
        Me.FlpanelPedidos.Location = New System.Drawing.Point(60, 43)
        Me.FlpanelPedidos.Name = "FlpanelPedidos"
        Me.FlpanelPedidos.Size = New System.Drawing.Size(332, 633)
        Me.FlpanelPedidos.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Gray
        Me.Panel3.Controls.Add(Me.PictureBox2)
        Me.Panel3.Controls.Add(Me.PctboxExportacao)
        Me.Panel3.Controls.Add(Me.PctBoxConfig)
        Me.Panel3.Controls.Add(Me.PctboxInicio)
        Me.Panel3.Location = New System.Drawing.Point(-1, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(61, 738)
        Me.Panel3.TabIndex = 20
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = Global.GerenciadorBrilatra.My.Resources.Resources.reserved_01
        Me.PictureBox2.Location = New System.Drawing.Point(5, 574)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(50, 49)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'PctboxExportacao
        '
        Me.PctboxExportacao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PctboxExportacao.BackColor = System.Drawing.Color.Transparent
        Me.PctboxExportacao.Image = Global.GerenciadorBrilatra.My.Resources.Resources.icons8_Export
        Me.PctboxExportacao.Location = New System.Drawing.Point(5, 629)
        Me.PctboxExportacao.Name = "PctboxExportacao"
        Me.PctboxExportacao.Size = New System.Drawing.Size(50, 49)
        Me.PctboxExportacao.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PctboxExportacao.TabIndex = 2
        Me.PctboxExportacao.TabStop = False
        '
        'PctBoxConfig
        '
        Me.PctBoxConfig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PctBoxConfig.BackColor = System.Drawing.Color.Transparent
        Me.PctBoxConfig.Image = Global.GerenciadorBrilatra.My.Resources.Resources.icons8_Services
        Me.PctBoxConfig.Location = New System.Drawing.Point(5, 685)
        Me.PctBoxConfig.Name = "PctBoxConfig"
        Me.PctBoxConfig.Size = New System.Drawing.Size(50, 49)
        Me.PctBoxConfig.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PctBoxConfig.TabIndex = 1
        Me.PctBoxConfig.TabStop = False
        '
        'PctboxInicio
        '
        Me.PctboxInicio.BackColor = System.Drawing.Color.Transparent
        Me.PctboxInicio.Image = Global.GerenciadorBrilatra.My.Resources.Resources.icons8_Menu
        Me.PctboxInicio.Location = New System.Drawing.Point(6, 12)
        Me.PctboxInicio.Name = "PctboxInicio"
        Me.PctboxInicio.Size = New System.Drawing.Size(50, 49)
        Me.PctboxInicio.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PctboxInicio.TabIndex = 0
        Me.PctboxInicio.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel4.Controls.Add(Me.lblTotalPedidos)
        Me.Panel4.Controls.Add(Me.lblTotalFaturamento)
        Me.Panel4.Location = New System.Drawing.Point(60, 674)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(331, 64)
        Me.Panel4.TabIndex = 22
        '
        'lblTotalPedidos
        '
        Me.lblTotalPedidos.AutoSize = True
        Me.lblTotalPedidos.Font = New System.Drawing.Font("Roboto", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPedidos.Location = New System.Drawing.Point(8, 24)
        Me.lblTotalPedidos.Name = "lblTotalPedidos"
        Me.lblTotalPedidos.Size = New System.Drawing.Size(83, 19)
        Me.lblTotalPedidos.TabIndex = 1
        Me.lblTotalPedidos.Text = "Pedidos: 0"
        '
        'lblTotalFaturamento
        '
        Me.lblTotalFaturamento.AutoSize = True
        Me.lblTotalFaturamento.Font = New System.Drawing.Font("Roboto", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalFaturamento.Location = New System.Drawing.Point(141, 24)
        Me.lblTotalFaturamento.Name = "lblTotalFaturamento"
        Me.lblTotalFaturamento.Size = New System.Drawing.Size(139, 19)
        Me.lblTotalFaturamento.TabIndex = 0
        Me.lblTotalFaturamento.Text = "Faturamento: 0.00"
        '
        'TimerCallCenter
        '
        Me.TimerCallCenter.Interval = 5000
        '
        'visualizar
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.NullValue = Nothing
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(5)
        Me.visualizar.DefaultCellStyle = DataGridViewCellStyle1
        Me.visualizar.HeaderText = ""
        Me.visualizar.Image = Global.GerenciadorBrilatra.My.Resources.Resources.lupa
        Me.visualizar.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.visualizar.Name = "visualizar"
        Me.visualizar.ReadOnly = True
        Me.visualizar.Width = 30
        '
        'frmPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1030, 741)
        Me.Controls.Add(Me.FlpanelPedidos)
        Me.Controls.Add(Me.PnlDadosPedidos)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MinimumSize = New System.Drawing.Size(1046, 736)
        Me.Name = "frmPrincipal"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gerenciador Brilatra"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.FlpanelPedidos.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PctboxExportacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PctBoxConfig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PctboxInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TimerImportarPedido As Timer
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TimerMovimento As Timer
    Friend WithEvents txtDataInicial As MaskedTextBox
    Friend WithEvents txtDataFinal As MaskedTextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnData As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rdTelefone As RadioButton
    Friend WithEvents rdEndereco As RadioButton
    Friend WithEvents rdCliente As RadioButton
    Friend WithEvents rdNpedido As RadioButton
    Friend WithEvents txtPesquisa As TextBox
    Friend WithEvents btnSearch As Button
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents MotivosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents visualizar As DataGridViewImageColumn
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lblStatusLoja As Label
    Friend WithEvents lblLoja As Label
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents FlpanelPedidos As FlowLayoutPanel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents PctboxInicio As PictureBox
    Friend WithEvents PctboxExportacao As PictureBox
    Friend WithEvents PctBoxConfig As PictureBox
    Friend WithEvents PnlDadosPedidos As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents lblTotalPedidos As Label
    Friend WithEvents lblTotalFaturamento As Label
    Friend WithEvents TimerCallCenter As Timer
    Friend WithEvents PictureBox2 As PictureBox
End Class
