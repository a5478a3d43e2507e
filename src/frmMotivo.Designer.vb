<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMotivo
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
        Me.dgvMotivo = New System.Windows.Forms.DataGridView()
        Me.idMotivo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtMotivo = New System.Windows.Forms.TextBox()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnExcluir = New System.Windows.Forms.Button()
        CType(Me.dgvMotivo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvMotivo
        '
        Me.dgvMotivo.AllowUserToAddRows = False
        Me.dgvMotivo.AllowUserToDeleteRows = False
        Me.dgvMotivo.BackgroundColor = System.Drawing.Color.Gainsboro
        Me.dgvMotivo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMotivo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.idMotivo, Me.descricao})
        Me.dgvMotivo.Location = New System.Drawing.Point(20, 38)
        Me.dgvMotivo.Name = "dgvMotivo"
        Me.dgvMotivo.ReadOnly = True
        Me.dgvMotivo.RowHeadersVisible = False
        Me.dgvMotivo.Size = New System.Drawing.Size(551, 156)
        Me.dgvMotivo.TabIndex = 0
        '
        'idMotivo
        '
        Me.idMotivo.HeaderText = ""
        Me.idMotivo.Name = "idMotivo"
        Me.idMotivo.ReadOnly = True
        Me.idMotivo.Visible = False
        '
        'descricao
        '
        Me.descricao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.descricao.HeaderText = "Descricao"
        Me.descricao.Name = "descricao"
        Me.descricao.ReadOnly = True
        '
        'txtMotivo
        '
        Me.txtMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMotivo.Location = New System.Drawing.Point(20, 241)
        Me.txtMotivo.Name = "txtMotivo"
        Me.txtMotivo.Size = New System.Drawing.Size(551, 22)
        Me.txtMotivo.TabIndex = 1
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Location = New System.Drawing.Point(433, 290)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(138, 35)
        Me.btnSalvar.TabIndex = 3
        Me.btnSalvar.Text = "SALVAR"
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 225)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Motivo:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Lista de Motivos"
        '
        'btnExcluir
        '
        Me.btnExcluir.BackColor = System.Drawing.Color.LightCoral
        Me.btnExcluir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcluir.Location = New System.Drawing.Point(281, 290)
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(138, 35)
        Me.btnExcluir.TabIndex = 6
        Me.btnExcluir.Text = "EXCLUIR"
        Me.btnExcluir.UseVisualStyleBackColor = False
        '
        'frmMotivo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(592, 373)
        Me.Controls.Add(Me.btnExcluir)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSalvar)
        Me.Controls.Add(Me.txtMotivo)
        Me.Controls.Add(Me.dgvMotivo)
        Me.Name = "frmMotivo"
        Me.Text = "Cadastro de Motivos"
        CType(Me.dgvMotivo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgvMotivo As DataGridView
    Friend WithEvents txtMotivo As TextBox
    Friend WithEvents btnSalvar As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnExcluir As Button
    Friend WithEvents idMotivo As DataGridViewTextBoxColumn
    Friend WithEvents descricao As DataGridViewTextBoxColumn
End Class
