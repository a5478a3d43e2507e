' Lets the user list, add, edit and delete Motivo records through a grid and a text box. The field
' idMotivoAtual is the shared state: clicking a grid row sets it and fills the text box. Saving
' then updates that record, or inserts a new one when the field is 0. After every save or delete,
' the grid is reloaded from Motivo.selecionar and limpar resets the form to insert mode. Each
' handler catches its own errors, shows the message and writes it through insereLog.
Imports modelBrilatra

Public Class frmMotivo
    ''' <summary>
    ''' A value of 0 means no record is selected, so save inserts. A positive value makes save
    ''' update that record and enables delete.
    ''' </summary>
    Dim idMotivoAtual As Integer

    Private Sub frmMotivo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        carregarmotivos()
    End Sub

    Private Sub carregarmotivos()
        Try
            Dim ListaMotivo = New Motivo(estabBrilatra).selecionar
            ' The rows are cleared before refilling, so reloading after each save or delete does
            ' not duplicate entries.
            dgvMotivo.Rows.Clear()
            For Each motivo In ListaMotivo
                dgvMotivo.Rows.Add(motivo.idMotivo, motivo.descricao)
            Next
        Catch ex As Exception
            MsgBox("Erro ao carregar motivos. Detalhes: " & ex.Message)
            insereLog("Erro ao carregar motivos. Detalhes: " & ex.Message)
        End Try
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Try
            ' Text made only of spaces counts as empty, but the untrimmed text is what gets stored
            ' below.
            If Not txtMotivo.Text.Trim.Length > 0 Then
                MsgBox("Descrição não informada.", vbExclamation)
                Exit Sub
            End If
            Dim motivo = New Motivo(estabBrilatra)
            motivo.idMotivo = idMotivoAtual
            motivo.descricao = txtMotivo.Text
            ' For example, after clicking a row with id 7, this updates record 7. After limpar,
            ' the id is 0 and this inserts instead.
            If (motivo.idMotivo > 0) Then
                If motivo.atualiar Then
                    carregarmotivos()
                    MsgBox("Motivo atualizado com sucesso", vbInformation)
                Else
                    MsgBox("A operação nao pode ser realizada", vbExclamation)
                End If
            Else
                If motivo.inserir Then
                    carregarmotivos()
                    MsgBox("Motivo inserido com sucesso", vbInformation)
                Else
                    MsgBox("A operação nao pode ser realizada", vbExclamation)
                End If
            End If
            ' This runs whether the operation returned True or False, so the form always returns
            ' to insert mode.
            limpar()
        Catch ex As Exception
            MsgBox("Erro ao inserir motivo. Detalhes: " & ex.Message)
            insereLog("Erro ao inserir motivo. Detalhes: " & ex.Message)
        End Try
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Try
            If idMotivoAtual > 0 Then
                Dim motivo = New Motivo(estabBrilatra)
                motivo.idMotivo = idMotivoAtual
                If motivo.excluir() Then
                    carregarmotivos()
                    MsgBox("Motivo excluido com sucesso", vbInformation)
                Else
                    MsgBox("A operação nao pode ser realizada", vbExclamation)
                End If
                limpar()
            Else
                MsgBox("Motivo não selecionado", vbInformation)
            End If
        Catch ex As Exception
            MsgBox("Erro ao excluir motivo. Detalhes: " & ex.Message, vbCritical)
            insereLog("Erro ao excluir motivo. Detalhes: " & ex.Message)
        End Try
    End Sub

    Private Sub dgvMotivo_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMotivo.CellClick
        Try
            ' Cell 0 holds the id and cell 1 the description, matching the column order used by
            ' Rows.Add in carregarmotivos.
            idMotivoAtual = dgvMotivo.CurrentRow.Cells(0).Value
            txtMotivo.Text = dgvMotivo.CurrentRow.Cells(1).Value
        Catch ex As Exception
            MsgBox("Erro ao selecionar motivo. Detalhes: " & ex.Message)
            insereLog("Erro ao selecionar motivo. Detalhes: " & ex.Message)
        End Try
    End Sub

    Private Sub limpar()
        idMotivoAtual = 0
        txtMotivo.Text = ""
    End Sub

End Class
