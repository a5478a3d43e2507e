''' <summary>
''' Three click handlers let the user pick the import files for departments, products and
''' observations, copying each chosen path into its own text box. All three share the field f, build
''' a fresh single-select file dialog starting at the C: root, and show a warning when no file was
''' picked.
''' </summary>
Public Class frmImportacao
    ''' <summary>
    ''' Each handler replaces this with a new dialog, so it only ever holds the most recently opened
    ''' one.
    ''' </summary>
    Dim f As OpenFileDialog
    Private Sub btnArqDeptos_Click(sender As Object, e As EventArgs) Handles btnArqDeptos.Click
        f = New OpenFileDialog()
        f.DefaultExt = ".txt"
        f.InitialDirectory = "c:\"
        f.Multiselect = False
        f.Title = "Arquivos de Importação de Departamentos"
        ' The dialog's return value is not read; whether a file was chosen is judged from FileName
        ' below.
        f.ShowDialog()

        ' With no file picked FileName is empty, so the length is 0 and the warning runs; trimming
        ' also treats a whitespace-only path as none.
        If f.FileName.Trim.Length > 0 Then
            txtdeptos.Text = f.FileName
        Else
            MsgBox("Nenhum arquivo selecionado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End If

    End Sub

    Private Sub btnArqProdutos_Click(sender As Object, e As EventArgs) Handles btnArqProdutos.Click
        f = New OpenFileDialog()
        f.DefaultExt = ".txt"
        f.InitialDirectory = "c:\"
        f.Multiselect = False
        f.Title = "Arquivos de Importação de Produtos"
        f.ShowDialog()

        ' Same check as for departments, so cancelling leaves txtProdutos unchanged.
        If f.FileName.Trim.Length > 0 Then
            txtProdutos.Text = f.FileName
        Else
            MsgBox("Nenhum arquivo selecionado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End If

    End Sub

    Private Sub btnArqObservac_Click(sender As Object, e As EventArgs) Handles btnArqObservac.Click

        f = New OpenFileDialog()
        f.DefaultExt = ".txt"
        f.InitialDirectory = "c:\"
        f.Multiselect = False
        f.Title = "Arquivos de Importação de Observações"
        f.ShowDialog()

        ' Same check again; txtObservacoes keeps its previous text on cancel.
        If f.FileName.Trim.Length > 0 Then
            txtObservacoes.Text = f.FileName
        Else
            MsgBox("Nenhum arquivo selecionado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End If

    End Sub
End Class
