<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportSincTaltatix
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportSincTaltatix))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnExportarSincronizar = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabDepto = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ckallsDeptos = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnSincronizarDEptos = New System.Windows.Forms.Button()
        Me.dgvDeptos = New System.Windows.Forms.DataGridView()
        Me.ckDepto = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CodDepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nomeDepto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabProduto = New System.Windows.Forms.TabPage()
        Me.btnAdd = New System.Windows.Forms.PictureBox()
        Me.btnDelete = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPesquisar = New System.Windows.Forms.TextBox()
        Me.cmbDepto = New System.Windows.Forms.ComboBox()
        Me.ckSelecionaTodos = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dgvProduto = New System.Windows.Forms.DataGridView()
        Me.ck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ckSelecionaTodosBrilatra = New System.Windows.Forms.CheckBox()
        Me.dgvProdutosBrilatra = New System.Windows.Forms.DataGridView()
        Me.ckPDK = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.codigoPDK = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nomePDK = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtPesquisaBrilatra = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TabCombos = New System.Windows.Forms.TabPage()
        Me.dgvCombos = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ckallsCombo = New System.Windows.Forms.CheckBox()
        Me.btnSincronizarCombos = New System.Windows.Forms.Button()
        Me.TaboBS = New System.Windows.Forms.TabPage()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ckAllsObs = New System.Windows.Forms.CheckBox()
        Me.btnSincronizarObs = New System.Windows.Forms.Button()
        Me.dgvObservac = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nivel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnCarregando = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pbCarregando = New System.Windows.Forms.ProgressBar()
        Me.TabControl1.SuspendLayout()
        Me.tabDepto.SuspendLayout()
        CType(Me.dgvDeptos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabProduto.SuspendLayout()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvProdutosBrilatra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCombos.SuspendLayout()
        CType(Me.dgvCombos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TaboBS.SuspendLayout()
        CType(Me.dgvObservac, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnCarregando.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(22, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(334, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Exportação/Sincronização | Taltatix > Brilatra"
        '
        'btnExportarSincronizar
        '
        Me.btnExportarSincronizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportarSincronizar.BackColor = System.Drawing.Color.SeaGreen
        Me.btnExportarSincronizar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportarSincronizar.ForeColor = System.Drawing.Color.White
        Me.btnExportarSincronizar.Location = New System.Drawing.Point(554, 577)
        Me.btnExportarSincronizar.Name = "btnExportarSincronizar"
        Me.btnExportarSincronizar.Size = New System.Drawing.Size(349, 37)
        Me.btnExportarSincronizar.TabIndex = 5
        Me.btnExportarSincronizar.Text = "SINCRONIZAR"
        Me.btnExportarSincronizar.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.tabDepto)
        Me.TabControl1.Controls.Add(Me.TabProduto)
        Me.TabControl1.Controls.Add(Me.TabCombos)
        Me.TabControl1.Controls.Add(Me.TaboBS)
        Me.TabControl1.ItemSize = New System.Drawing.Size(65, 25)
        Me.TabControl1.Location = New System.Drawing.Point(12, 52)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(917, 649)
        Me.TabControl1.TabIndex = 6
        '
        'tabDepto
        '
        Me.tabDepto.Controls.Add(Me.Label3)
        Me.tabDepto.Controls.Add(Me.ckallsDeptos)
        Me.tabDepto.Controls.Add(Me.Label9)
        Me.tabDepto.Controls.Add(Me.btnSincronizarDEptos)
        Me.tabDepto.Controls.Add(Me.dgvDeptos)
        Me.tabDepto.Location = New System.Drawing.Point(4, 29)
        Me.tabDepto.Name = "tabDepto"
        Me.tabDepto.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDepto.Size = New System.Drawing.Size(909, 616)
        Me.tabDepto.TabIndex = 1
        Me.tabDepto.Text = "Departamentos"
        Me.tabDepto.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Location = New System.Drawing.Point(704, 554)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(186, 12)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Sincroniza os Departamentos para o brilatra "
        '
        'ckallsDeptos
        '
        Me.ckallsDeptos.AutoSize = True
        Me.ckallsDeptos.Location = New System.Drawing.Point(21, 569)
        Me.ckallsDeptos.Name = "ckallsDeptos"
        Me.ckallsDeptos.Size = New System.Drawing.Size(105, 17)
        Me.ckallsDeptos.TabIndex = 8
        Me.ckallsDeptos.Text = "Selecionar todos"
        Me.ckallsDeptos.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(17, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(538, 20)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Selecione os departamentos que deseja exportar/sincronizar com o Brilatra"
        '
        'btnSincronizarDEptos
        '
        Me.btnSincronizarDEptos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSincronizarDEptos.BackColor = System.Drawing.Color.SeaGreen
        Me.btnSincronizarDEptos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSincronizarDEptos.ForeColor = System.Drawing.Color.White
        Me.btnSincronizarDEptos.Location = New System.Drawing.Point(550, 569)
        Me.btnSincronizarDEptos.Name = "btnSincronizarDEptos"
        Me.btnSincronizarDEptos.Size = New System.Drawing.Size(340, 41)
        Me.btnSincronizarDEptos.TabIndex = 6
        Me.btnSincronizarDEptos.Text = "SINCRONIZAR"
        Me.btnSincronizarDEptos.UseVisualStyleBackColor = False
        '
        'dgvDeptos
        '
        Me.dgvDeptos.AllowUserToAddRows = False
        Me.dgvDeptos.AllowUserToDeleteRows = False
        Me.dgvDeptos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDeptos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDeptos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ckDepto, Me.CodDepto, Me.nomeDepto})
        Me.dgvDeptos.Location = New System.Drawing.Point(21, 26)
        Me.dgvDeptos.Name = "dgvDeptos"
        Me.dgvDeptos.ReadOnly = True
        Me.dgvDeptos.RowHeadersVisible = False
        Me.dgvDeptos.Size = New System.Drawing.Size(869, 525)
        Me.dgvDeptos.TabIndex = 0
        '
        'ckDepto
        '
        Me.ckDepto.FalseValue = "False"
        Me.ckDepto.HeaderText = ""
        Me.ckDepto.Name = "ckDepto"
        Me.ckDepto.ReadOnly = True
        Me.ckDepto.TrueValue = "True"
        Me.ckDepto.Width = 50
        '
        'CodDepto
        '
        Me.CodDepto.DataPropertyName = "codigo"
        Me.CodDepto.HeaderText = "Codigo"
        Me.CodDepto.Name = "CodDepto"
        Me.CodDepto.ReadOnly = True
        Me.CodDepto.Width = 110
        '
        'nomeDepto
        '
        Me.nomeDepto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.nomeDepto.DataPropertyName = "nome"
        Me.nomeDepto.HeaderText = "Departamento"
        Me.nomeDepto.Name = "nomeDepto"
        Me.nomeDepto.ReadOnly = True
        '
        'TabProduto
        '
        Me.TabProduto.BackColor = System.Drawing.SystemColors.Control
        Me.TabProduto.Controls.Add(Me.btnAdd)
        Me.TabProduto.Controls.Add(Me.btnDelete)
        Me.TabProduto.Controls.Add(Me.Label4)
        Me.TabProduto.Controls.Add(Me.Label11)
        Me.TabProduto.Controls.Add(Me.Label6)
        Me.TabProduto.Controls.Add(Me.txtPesquisar)
        Me.TabProduto.Controls.Add(Me.cmbDepto)
        Me.TabProduto.Controls.Add(Me.ckSelecionaTodos)
        Me.TabProduto.Controls.Add(Me.Label5)
        Me.TabProduto.Controls.Add(Me.dgvProduto)
        Me.TabProduto.Controls.Add(Me.Label7)
        Me.TabProduto.Controls.Add(Me.Label2)
        Me.TabProduto.Controls.Add(Me.ckSelecionaTodosBrilatra)
        Me.TabProduto.Controls.Add(Me.dgvProdutosBrilatra)
        Me.TabProduto.Controls.Add(Me.txtPesquisaBrilatra)
        Me.TabProduto.Controls.Add(Me.btnExportarSincronizar)
        Me.TabProduto.Controls.Add(Me.Label8)
        Me.TabProduto.Location = New System.Drawing.Point(4, 29)
        Me.TabProduto.Name = "TabProduto"
        Me.TabProduto.Padding = New System.Windows.Forms.Padding(3)
        Me.TabProduto.Size = New System.Drawing.Size(909, 616)
        Me.TabProduto.TabIndex = 0
        Me.TabProduto.Text = " Produtos"
        '
        'btnAdd
        '
        Me.btnAdd.BackColor = System.Drawing.Color.Transparent
        Me.btnAdd.Image = My.Resources.Resources.setadireita
        Me.btnAdd.Location = New System.Drawing.Point(445, 191)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(39, 37)
        Me.btnAdd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnAdd.TabIndex = 40
        Me.btnAdd.TabStop = False
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.seta_esquerda
        Me.btnDelete.Location = New System.Drawing.Point(445, 234)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(39, 37)
        Me.btnDelete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btnDelete.TabIndex = 41
        Me.btnDelete.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.DimGray
        Me.Label4.Location = New System.Drawing.Point(20, 542)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "Pesquisar"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(21, 486)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(242, 12)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = " e cuja a finalidade contenha a palavra ""venda"" ou ""brilatra"""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(129, 18)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Produtos Taltatix"
        '
        'txtPesquisar
        '
        Me.txtPesquisar.Location = New System.Drawing.Point(79, 539)
        Me.txtPesquisar.Name = "txtPesquisar"
        Me.txtPesquisar.Size = New System.Drawing.Size(360, 20)
        Me.txtPesquisar.TabIndex = 34
        '
        'cmbDepto
        '
        Me.cmbDepto.FormattingEnabled = True
        Me.cmbDepto.Location = New System.Drawing.Point(6, 24)
        Me.cmbDepto.Name = "cmbDepto"
        Me.cmbDepto.Size = New System.Drawing.Size(433, 21)
        Me.cmbDepto.TabIndex = 33
        '
        'ckSelecionaTodos
        '
        Me.ckSelecionaTodos.AutoSize = True
        Me.ckSelecionaTodos.Location = New System.Drawing.Point(23, 516)
        Me.ckSelecionaTodos.Name = "ckSelecionaTodos"
        Me.ckSelecionaTodos.Size = New System.Drawing.Size(109, 17)
        Me.ckSelecionaTodos.TabIndex = 35
        Me.ckSelecionaTodos.Text = "Selecionar Todos"
        Me.ckSelecionaTodos.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(21, 475)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(276, 12)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "*Exibe apenas os itens que não estão na tabela ""Produtos Brilatra"";"
        '
        'dgvProduto
        '
        Me.dgvProduto.AllowUserToAddRows = False
        Me.dgvProduto.AllowUserToDeleteRows = False
        Me.dgvProduto.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProduto.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ck, Me.codigo, Me.nome})
        Me.dgvProduto.Location = New System.Drawing.Point(6, 51)
        Me.dgvProduto.Name = "dgvProduto"
        Me.dgvProduto.ReadOnly = True
        Me.dgvProduto.RowHeadersVisible = False
        Me.dgvProduto.Size = New System.Drawing.Size(433, 415)
        Me.dgvProduto.TabIndex = 32
        '
        'ck
        '
        Me.ck.FalseValue = "False"
        Me.ck.HeaderText = ""
        Me.ck.Name = "ck"
        Me.ck.ReadOnly = True
        Me.ck.TrueValue = "True"
        Me.ck.Width = 50
        '
        'codigo
        '
        Me.codigo.DataPropertyName = "codigo"
        Me.codigo.HeaderText = "Codigo"
        Me.codigo.Name = "codigo"
        Me.codigo.ReadOnly = True
        Me.codigo.Width = 60
        '
        'nome
        '
        Me.nome.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.nome.DataPropertyName = "nome"
        Me.nome.HeaderText = "Nome"
        Me.nome.Name = "nome"
        Me.nome.ReadOnly = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.DimGray
        Me.Label7.Location = New System.Drawing.Point(487, 542)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Pesquisar"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(512, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 18)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Produtos Brilatra"
        '
        'ckSelecionaTodosBrilatra
        '
        Me.ckSelecionaTodosBrilatra.AutoSize = True
        Me.ckSelecionaTodosBrilatra.Location = New System.Drawing.Point(490, 516)
        Me.ckSelecionaTodosBrilatra.Name = "ckSelecionaTodosBrilatra"
        Me.ckSelecionaTodosBrilatra.Size = New System.Drawing.Size(109, 17)
        Me.ckSelecionaTodosBrilatra.TabIndex = 30
        Me.ckSelecionaTodosBrilatra.Text = "Selecionar Todos"
        Me.ckSelecionaTodosBrilatra.UseVisualStyleBackColor = True
        '
        'dgvProdutosBrilatra
        '
        Me.dgvProdutosBrilatra.AllowUserToAddRows = False
        Me.dgvProdutosBrilatra.AllowUserToDeleteRows = False
        Me.dgvProdutosBrilatra.AllowUserToOrderColumns = True
        Me.dgvProdutosBrilatra.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProdutosBrilatra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ckPDK, Me.codigoPDK, Me.nomePDK})
        Me.dgvProdutosBrilatra.Location = New System.Drawing.Point(490, 51)
        Me.dgvProdutosBrilatra.Name = "dgvProdutosBrilatra"
        Me.dgvProdutosBrilatra.ReadOnly = True
        Me.dgvProdutosBrilatra.RowHeadersVisible = False
        Me.dgvProdutosBrilatra.Size = New System.Drawing.Size(413, 418)
        Me.dgvProdutosBrilatra.TabIndex = 27
        '
        'ckPDK
        '
        Me.ckPDK.FalseValue = "False"
        Me.ckPDK.HeaderText = ""
        Me.ckPDK.Name = "ckPDK"
        Me.ckPDK.ReadOnly = True
        Me.ckPDK.TrueValue = "True"
        Me.ckPDK.Width = 50
        '
        'codigoPDK
        '
        Me.codigoPDK.DataPropertyName = "codigo"
        Me.codigoPDK.HeaderText = "Codigo"
        Me.codigoPDK.Name = "codigoPDK"
        Me.codigoPDK.ReadOnly = True
        Me.codigoPDK.Width = 60
        '
        'nomePDK
        '
        Me.nomePDK.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.nomePDK.DataPropertyName = "nome"
        Me.nomePDK.HeaderText = "Nome"
        Me.nomePDK.Name = "nomePDK"
        Me.nomePDK.ReadOnly = True
        '
        'txtPesquisaBrilatra
        '
        Me.txtPesquisaBrilatra.Location = New System.Drawing.Point(546, 539)
        Me.txtPesquisaBrilatra.Name = "txtPesquisaBrilatra"
        Me.txtPesquisaBrilatra.Size = New System.Drawing.Size(357, 20)
        Me.txtPesquisaBrilatra.TabIndex = 29
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.DimGray
        Me.Label8.Location = New System.Drawing.Point(772, 562)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(131, 12)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Sincroniza os produtos brilatra "
        '
        'TabCombos
        '
        Me.TabCombos.Controls.Add(Me.dgvCombos)
        Me.TabCombos.Controls.Add(Me.Label13)
        Me.TabCombos.Controls.Add(Me.Label14)
        Me.TabCombos.Controls.Add(Me.ckallsCombo)
        Me.TabCombos.Controls.Add(Me.btnSincronizarCombos)
        Me.TabCombos.Location = New System.Drawing.Point(4, 29)
        Me.TabCombos.Name = "TabCombos"
        Me.TabCombos.Size = New System.Drawing.Size(909, 616)
        Me.TabCombos.TabIndex = 3
        Me.TabCombos.Text = "Combos"
        Me.TabCombos.UseVisualStyleBackColor = True
        '
        'dgvCombos
        '
        Me.dgvCombos.AllowUserToAddRows = False
        Me.dgvCombos.AllowUserToDeleteRows = False
        Me.dgvCombos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCombos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCombos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.dgvCombos.Location = New System.Drawing.Point(21, 28)
        Me.dgvCombos.Name = "dgvCombos"
        Me.dgvCombos.ReadOnly = True
        Me.dgvCombos.RowHeadersVisible = False
        Me.dgvCombos.Size = New System.Drawing.Size(866, 525)
        Me.dgvCombos.TabIndex = 28
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.FalseValue = "False"
        Me.DataGridViewCheckBoxColumn2.HeaderText = ""
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.ReadOnly = True
        Me.DataGridViewCheckBoxColumn2.TrueValue = "True"
        Me.DataGridViewCheckBoxColumn2.Width = 50
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "produto.codigo"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Codigo"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 110
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "produto.nome"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Nome"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DimGray
        Me.Label13.Location = New System.Drawing.Point(730, 556)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(157, 12)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Sincroniza os Combos para o brilatra "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(19, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(489, 20)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Selecione os Combos que deseja exportar/sincronizar com o Brilatra"
        '
        'ckallsCombo
        '
        Me.ckallsCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ckallsCombo.AutoSize = True
        Me.ckallsCombo.Location = New System.Drawing.Point(23, 584)
        Me.ckallsCombo.Name = "ckallsCombo"
        Me.ckallsCombo.Size = New System.Drawing.Size(105, 17)
        Me.ckallsCombo.TabIndex = 25
        Me.ckallsCombo.Text = "Selecionar todos"
        Me.ckallsCombo.UseVisualStyleBackColor = True
        '
        'btnSincronizarCombos
        '
        Me.btnSincronizarCombos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSincronizarCombos.BackColor = System.Drawing.Color.SeaGreen
        Me.btnSincronizarCombos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSincronizarCombos.ForeColor = System.Drawing.Color.White
        Me.btnSincronizarCombos.Location = New System.Drawing.Point(592, 569)
        Me.btnSincronizarCombos.Name = "btnSincronizarCombos"
        Me.btnSincronizarCombos.Size = New System.Drawing.Size(298, 43)
        Me.btnSincronizarCombos.TabIndex = 24
        Me.btnSincronizarCombos.Text = "SINCRONIZAR"
        Me.btnSincronizarCombos.UseVisualStyleBackColor = False
        '
        'TaboBS
        '
        Me.TaboBS.Controls.Add(Me.Label12)
        Me.TaboBS.Controls.Add(Me.Label10)
        Me.TaboBS.Controls.Add(Me.ckAllsObs)
        Me.TaboBS.Controls.Add(Me.btnSincronizarObs)
        Me.TaboBS.Controls.Add(Me.dgvObservac)
        Me.TaboBS.Location = New System.Drawing.Point(4, 29)
        Me.TaboBS.Name = "TaboBS"
        Me.TaboBS.Padding = New System.Windows.Forms.Padding(3)
        Me.TaboBS.Size = New System.Drawing.Size(909, 616)
        Me.TaboBS.TabIndex = 2
        Me.TaboBS.Text = "Observações"
        Me.TaboBS.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DimGray
        Me.Label12.Location = New System.Drawing.Point(710, 554)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(178, 12)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Sincroniza as Observações para o brilatra "
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(18, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(523, 20)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Selecione as Observações que deseja exportar/sincronizar com o Brilatra"
        '
        'ckAllsObs
        '
        Me.ckAllsObs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ckAllsObs.AutoSize = True
        Me.ckAllsObs.Location = New System.Drawing.Point(22, 582)
        Me.ckAllsObs.Name = "ckAllsObs"
        Me.ckAllsObs.Size = New System.Drawing.Size(105, 17)
        Me.ckAllsObs.TabIndex = 12
        Me.ckAllsObs.Text = "Selecionar todos"
        Me.ckAllsObs.UseVisualStyleBackColor = True
        '
        'btnSincronizarObs
        '
        Me.btnSincronizarObs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSincronizarObs.BackColor = System.Drawing.Color.SeaGreen
        Me.btnSincronizarObs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSincronizarObs.ForeColor = System.Drawing.Color.White
        Me.btnSincronizarObs.Location = New System.Drawing.Point(590, 569)
        Me.btnSincronizarObs.Name = "btnSincronizarObs"
        Me.btnSincronizarObs.Size = New System.Drawing.Size(298, 41)
        Me.btnSincronizarObs.TabIndex = 10
        Me.btnSincronizarObs.Text = "SINCRONIZAR"
        Me.btnSincronizarObs.UseVisualStyleBackColor = False
        '
        'dgvObservac
        '
        Me.dgvObservac.AllowUserToAddRows = False
        Me.dgvObservac.AllowUserToDeleteRows = False
        Me.dgvObservac.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvObservac.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvObservac.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.Nivel})
        Me.dgvObservac.Location = New System.Drawing.Point(22, 26)
        Me.dgvObservac.Name = "dgvObservac"
        Me.dgvObservac.ReadOnly = True
        Me.dgvObservac.RowHeadersVisible = False
        Me.dgvObservac.Size = New System.Drawing.Size(866, 525)
        Me.dgvObservac.TabIndex = 9
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.FalseValue = "False"
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.ReadOnly = True
        Me.DataGridViewCheckBoxColumn1.TrueValue = "True"
        Me.DataGridViewCheckBoxColumn1.Width = 50
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "codigo"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Codigo"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "descricao"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Observação"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'Nivel
        '
        Me.Nivel.DataPropertyName = "nivel"
        Me.Nivel.HeaderText = "Nivel"
        Me.Nivel.Name = "Nivel"
        Me.Nivel.ReadOnly = True
        Me.Nivel.Width = 50
        '
        'pnCarregando
        '
        Me.pnCarregando.Controls.Add(Me.pbCarregando)
        Me.pnCarregando.Controls.Add(Me.Label15)
        Me.pnCarregando.Location = New System.Drawing.Point(3, 294)
        Me.pnCarregando.Name = "pnCarregando"
        Me.pnCarregando.Size = New System.Drawing.Size(937, 142)
        Me.pnCarregando.TabIndex = 7
        Me.pnCarregando.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(29, 29)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(223, 25)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Aguarde, sincronizando."
        '
        'pbCarregando
        '
        Me.pbCarregando.Location = New System.Drawing.Point(34, 87)
        Me.pbCarregando.Name = "pbCarregando"
        Me.pbCarregando.Size = New System.Drawing.Size(869, 23)
        Me.pbCarregando.TabIndex = 1
        Me.pbCarregando.Value = 1
        '
        'frmImportSincTaltatix
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(941, 713)
        Me.Controls.Add(Me.pnCarregando)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportSincTaltatix"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sincronização Taltatix"
        Me.TabControl1.ResumeLayout(False)
        Me.tabDepto.ResumeLayout(False)
        Me.tabDepto.PerformLayout()
        CType(Me.dgvDeptos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabProduto.ResumeLayout(False)
        Me.TabProduto.PerformLayout()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvProdutosBrilatra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCombos.ResumeLayout(False)
        Me.TabCombos.PerformLayout()
        CType(Me.dgvCombos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TaboBS.ResumeLayout(False)
        Me.TaboBS.PerformLayout()
        CType(Me.dgvObservac, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnCarregando.ResumeLayout(False)
        Me.pnCarregando.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents btnExportarSincronizar As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabProduto As TabPage
    Friend WithEvents tabDepto As TabPage
    Friend WithEvents dgvDeptos As DataGridView
    Friend WithEvents btnSincronizarDEptos As Button
    Friend WithEvents ckallsDeptos As CheckBox
    Friend WithEvents TaboBS As TabPage
    Friend WithEvents ckAllsObs As CheckBox
    Friend WithEvents btnSincronizarObs As Button
    Friend WithEvents dgvObservac As DataGridView
    Friend WithEvents TabCombos As TabPage
    Friend WithEvents ckDepto As DataGridViewCheckBoxColumn
    Friend WithEvents CodDepto As DataGridViewTextBoxColumn
    Friend WithEvents nomeDepto As DataGridViewTextBoxColumn
    Friend WithEvents Label3 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents DataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents Nivel As DataGridViewTextBoxColumn
    Friend WithEvents dgvCombos As DataGridView
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents ckallsCombo As CheckBox
    Friend WithEvents btnSincronizarCombos As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents btnAdd As PictureBox
    Friend WithEvents btnDelete As PictureBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtPesquisar As TextBox
    Friend WithEvents cmbDepto As ComboBox
    Friend WithEvents ckSelecionaTodos As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents dgvProduto As DataGridView
    Friend WithEvents ck As DataGridViewCheckBoxColumn
    Friend WithEvents codigo As DataGridViewTextBoxColumn
    Friend WithEvents nome As DataGridViewTextBoxColumn
    Friend WithEvents Label7 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ckSelecionaTodosBrilatra As CheckBox
    Friend WithEvents dgvProdutosBrilatra As DataGridView
    Friend WithEvents ckPDK As DataGridViewCheckBoxColumn
    Friend WithEvents codigoPDK As DataGridViewTextBoxColumn
    Friend WithEvents nomePDK As DataGridViewTextBoxColumn
    Friend WithEvents txtPesquisaBrilatra As TextBox
    Friend WithEvents DataGridViewCheckBoxColumn2 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents pnCarregando As Panel
    Friend WithEvents Label15 As Label
    Friend WithEvents pbCarregando As ProgressBar
End Class
