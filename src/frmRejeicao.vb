''' <summary>
''' Asks for the reason an order is rejected: one of the store's reasons (frmMotivo keeps them)
''' or a typed one. strMotivo stays empty unless CONFIRMAR is pressed, which the caller takes as
''' no reason.
''' </summary>
Public Class frmRejeicao
    Public strMotivo As String = ""

    Private Sub frmRejeicao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            For Each motivo In New modelBrilatra.Motivo(estabBrilatra).selecionar
                cboMotivo.Items.Add(motivo.descricao)
            Next
        Catch ex As Exception
            MsgBox("Erro ao carregar motivos. Detalhes: " & ex.Message)
            insereLog("Erro ao carregar motivos. Detalhes: " & ex.Message)
        End Try
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        strMotivo = cboMotivo.Text.Trim
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        strMotivo = ""
        Me.Close()
    End Sub
End Class
