<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportacao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportacao))
        Me.txtdeptos = New System.Windows.Forms.TextBox()
        Me.txtProdutos = New System.Windows.Forms.TextBox()
        Me.txtObservacoes = New System.Windows.Forms.TextBox()
        Me.btnDeptos = New System.Windows.Forms.Button()
        Me.btnProduto = New System.Windows.Forms.Button()
        Me.btnObs = New System.Windows.Forms.Button()
        Me.btnArqDeptos = New System.Windows.Forms.Button()
        Me.btnArqProdutos = New System.Windows.Forms.Button()
        Me.btnArqObservac = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtdeptos
        '
        Me.txtdeptos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdeptos.Location = New System.Drawing.Point(26, 68)
        Me.txtdeptos.Name = "txtdeptos"
        Me.txtdeptos.Size = New System.Drawing.Size(392, 22)
        Me.txtdeptos.TabIndex = 0
        '
        'txtProdutos
        '
        Me.txtProdutos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProdutos.Location = New System.Drawing.Point(26, 139)
        Me.txtProdutos.Name = "txtProdutos"
        Me.txtProdutos.Size = New System.Drawing.Size(392, 22)
        Me.txtProdutos.TabIndex = 1
        '
        'txtObservacoes
        '
        Me.txtObservacoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacoes.Location = New System.Drawing.Point(26, 210)
        Me.txtObservacoes.Name = "txtObservacoes"
        Me.txtObservacoes.Size = New System.Drawing.Size(392, 22)
        Me.txtObservacoes.TabIndex = 2
        '
        'btnDeptos
        '
        Me.btnDeptos.Location = New System.Drawing.Point(492, 63)
        Me.btnDeptos.Name = "btnDeptos"
        Me.btnDeptos.Size = New System.Drawing.Size(181, 32)
        Me.btnDeptos.TabIndex = 3
        Me.btnDeptos.Text = "Importar Deptos"
        Me.btnDeptos.UseVisualStyleBackColor = True
        '
        'btnProduto
        '
        Me.btnProduto.Location = New System.Drawing.Point(492, 134)
        Me.btnProduto.Name = "btnProduto"
        Me.btnProduto.Size = New System.Drawing.Size(181, 32)
        Me.btnProduto.TabIndex = 4
        Me.btnProduto.Text = "Importar Produtos"
        Me.btnProduto.UseVisualStyleBackColor = True
        '
        'btnObs
        '
        Me.btnObs.Location = New System.Drawing.Point(492, 205)
        Me.btnObs.Name = "btnObs"
        Me.btnObs.Size = New System.Drawing.Size(181, 32)
        Me.btnObs.TabIndex = 5
        Me.btnObs.Text = "Importar Observações"
        Me.btnObs.UseVisualStyleBackColor = True
        '
        'btnArqDeptos
        '
        Me.btnArqDeptos.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArqDeptos.Location = New System.Drawing.Point(427, 63)
        Me.btnArqDeptos.Name = "btnArqDeptos"
        Me.btnArqDeptos.Size = New System.Drawing.Size(39, 32)
        Me.btnArqDeptos.TabIndex = 6
        Me.btnArqDeptos.Text = "..."
        Me.btnArqDeptos.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnArqDeptos.UseVisualStyleBackColor = True
        '
        'btnArqProdutos
        '
        Me.btnArqProdutos.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArqProdutos.Location = New System.Drawing.Point(427, 134)
        Me.btnArqProdutos.Name = "btnArqProdutos"
        Me.btnArqProdutos.Size = New System.Drawing.Size(39, 32)
        Me.btnArqProdutos.TabIndex = 7
        Me.btnArqProdutos.Text = "..."
        Me.btnArqProdutos.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnArqProdutos.UseVisualStyleBackColor = True
        '
        'btnArqObservac
        '
        Me.btnArqObservac.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArqObservac.Location = New System.Drawing.Point(427, 204)
        Me.btnArqObservac.Name = "btnArqObservac"
        Me.btnArqObservac.Size = New System.Drawing.Size(39, 32)
        Me.btnArqObservac.TabIndex = 8
        Me.btnArqObservac.Text = "..."
        Me.btnArqObservac.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnArqObservac.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(172, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Arquivo de importação de produtos"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 194)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(192, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Arquivo de importação de observações"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(201, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Arquivo de importação de departamentos"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(26, 297)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(647, 173)
        Me.TextBox1.TabIndex = 14
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 281)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Instruções para importação"
        '
        'frmImportacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(705, 503)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnArqObservac)
        Me.Controls.Add(Me.btnArqProdutos)
        Me.Controls.Add(Me.btnArqDeptos)
        Me.Controls.Add(Me.btnObs)
        Me.Controls.Add(Me.btnProduto)
        Me.Controls.Add(Me.btnDeptos)
        Me.Controls.Add(Me.txtObservacoes)
        Me.Controls.Add(Me.txtProdutos)
        Me.Controls.Add(Me.txtdeptos)
        Me.Name = "frmImportacao"
        Me.Text = "Importação"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtdeptos As System.Windows.Forms.TextBox
    Friend WithEvents txtProdutos As System.Windows.Forms.TextBox
    Friend WithEvents txtObservacoes As System.Windows.Forms.TextBox
    Friend WithEvents btnDeptos As System.Windows.Forms.Button
    Friend WithEvents btnProduto As System.Windows.Forms.Button
    Friend WithEvents btnObs As System.Windows.Forms.Button
    Friend WithEvents btnArqDeptos As System.Windows.Forms.Button
    Friend WithEvents btnArqProdutos As System.Windows.Forms.Button
    Friend WithEvents btnArqObservac As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
