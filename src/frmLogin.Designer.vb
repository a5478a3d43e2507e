<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ConfirmarUsuarioBT = New System.Windows.Forms.Button()
        Me.EmailTB = New System.Windows.Forms.TextBox()
        Me.SenhaTB = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "E-Mail"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(90, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(196, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Usuario do Brilatra Administrador da loja"
        '
        'ConfirmarUsuarioBT
        '
        Me.ConfirmarUsuarioBT.BackColor = System.Drawing.Color.SeaGreen
        Me.ConfirmarUsuarioBT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ConfirmarUsuarioBT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ConfirmarUsuarioBT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfirmarUsuarioBT.ForeColor = System.Drawing.SystemColors.Control
        Me.ConfirmarUsuarioBT.Location = New System.Drawing.Point(15, 118)
        Me.ConfirmarUsuarioBT.Margin = New System.Windows.Forms.Padding(0)
        Me.ConfirmarUsuarioBT.Name = "ConfirmarUsuarioBT"
        Me.ConfirmarUsuarioBT.Size = New System.Drawing.Size(355, 32)
        Me.ConfirmarUsuarioBT.TabIndex = 2
        Me.ConfirmarUsuarioBT.Text = "CONFIRMAR"
        Me.ConfirmarUsuarioBT.UseVisualStyleBackColor = False
        '
        'EmailTB
        '
        Me.EmailTB.Location = New System.Drawing.Point(55, 41)
        Me.EmailTB.Name = "EmailTB"
        Me.EmailTB.Size = New System.Drawing.Size(315, 20)
        Me.EmailTB.TabIndex = 3
        '
        'SenhaTB
        '
        Me.SenhaTB.Location = New System.Drawing.Point(55, 79)
        Me.SenhaTB.Name = "SenhaTB"
        Me.SenhaTB.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SenhaTB.Size = New System.Drawing.Size(315, 20)
        Me.SenhaTB.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Senha"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.marca
        Me.PictureBox1.Location = New System.Drawing.Point(117, 192)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(148, 52)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'frmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(382, 256)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.SenhaTB)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.EmailTB)
        Me.Controls.Add(Me.ConfirmarUsuarioBT)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLogin"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Login"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ConfirmarUsuarioBT As System.Windows.Forms.Button
    Friend WithEvents EmailTB As System.Windows.Forms.TextBox
    Friend WithEvents SenhaTB As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As PictureBox
End Class
