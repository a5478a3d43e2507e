<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlPedido
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.pnlFundo = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblFone = New System.Windows.Forms.Label()
        Me.lblNome = New System.Windows.Forms.Label()
        Me.lblData = New System.Windows.Forms.Label()
        Me.lblNumPedido = New System.Windows.Forms.Label()
        Me.pnlFundo.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFundo
        '
        Me.pnlFundo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFundo.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.pnlFundo.Controls.Add(Me.Panel1)
        Me.pnlFundo.Controls.Add(Me.pnlStatus)
        Me.pnlFundo.Controls.Add(Me.lblFone)
        Me.pnlFundo.Controls.Add(Me.lblNome)
        Me.pnlFundo.Controls.Add(Me.lblData)
        Me.pnlFundo.Controls.Add(Me.lblNumPedido)
        Me.pnlFundo.Location = New System.Drawing.Point(0, 0)
        Me.pnlFundo.Name = "pnlFundo"
        Me.pnlFundo.Size = New System.Drawing.Size(298, 61)
        Me.pnlFundo.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Panel1.Location = New System.Drawing.Point(2, 58)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(296, 10)
        Me.Panel1.TabIndex = 5
        '
        'pnlStatus
        '
        Me.pnlStatus.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.pnlStatus.Controls.Add(Me.lblStatus)
        Me.pnlStatus.ForeColor = System.Drawing.Color.White
        Me.pnlStatus.Location = New System.Drawing.Point(185, 18)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(110, 22)
        Me.pnlStatus.TabIndex = 4
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Roboto", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(3, 4)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(62, 14)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "RECEBIDO"
        '
        'lblFone
        '
        Me.lblFone.AutoSize = True
        Me.lblFone.Font = New System.Drawing.Font("Roboto", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFone.Location = New System.Drawing.Point(9, 40)
        Me.lblFone.Name = "lblFone"
        Me.lblFone.Size = New System.Drawing.Size(98, 14)
        Me.lblFone.TabIndex = 3
        Me.lblFone.Text = "(00) 90000-0000"
        '
        'lblNome
        '
        Me.lblNome.AutoSize = True
        Me.lblNome.Font = New System.Drawing.Font("Roboto", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNome.Location = New System.Drawing.Point(9, 25)
        Me.lblNome.Name = "lblNome"
        Me.lblNome.Size = New System.Drawing.Size(156, 14)
        Me.lblNome.TabIndex = 2
        Me.lblNome.Text = "Fulano de Tal"
        '
        'lblData
        '
        Me.lblData.AutoSize = True
        Me.lblData.Font = New System.Drawing.Font("Roboto", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData.Location = New System.Drawing.Point(60, 8)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(107, 14)
        Me.lblData.TabIndex = 1
        Me.lblData.Text = "28/06/2019 15:22"
        '
        'lblNumPedido
        '
        Me.lblNumPedido.AutoSize = True
        Me.lblNumPedido.Font = New System.Drawing.Font("Roboto", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumPedido.Location = New System.Drawing.Point(5, 8)
        Me.lblNumPedido.Name = "lblNumPedido"
        Me.lblNumPedido.Size = New System.Drawing.Size(49, 14)
        Me.lblNumPedido.TabIndex = 0
        Me.lblNumPedido.Text = "#81731"
        '
        'ControlPedido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlFundo)
        Me.Name = "ControlPedido"
        Me.Size = New System.Drawing.Size(298, 61)
        Me.pnlFundo.ResumeLayout(False)
        Me.pnlFundo.PerformLayout()
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlFundo As Panel
    Friend WithEvents lblFone As Label
    Friend WithEvents lblNome As Label
    Friend WithEvents lblData As Label
    Friend WithEvents lblNumPedido As Label
    Friend WithEvents pnlStatus As Panel
    Friend WithEvents lblStatus As Label
    Friend WithEvents Panel1 As Panel
End Class
