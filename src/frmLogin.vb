''' <summary>
''' Login form that checks an email and password and then opens one follow-up screen, picked by the
''' action code given to the constructor. Login is reached from the button click or from Enter in
''' the password box. It allows the follow-up screen only for a store administrator whose store list
''' includes moduloGerenciador.id_estabelecimento, or for a Brilatra administrator. Before opening
''' the next screen it closes itself, and it closes itself when permission is denied.
''' </summary>
Public Class frmLogin
    Private Acao As String
    ''' <summary>
    ''' tipoAcao picks the screen opened after a successful login: "C" opens frmConfiguracao and "S"
    ''' opens frmImportSincTaltatix. Any other value opens nothing.
    ''' </summary>
    Public Sub New(ByVal tipoAcao As String)
        MyBase.New()
        Acao = tipoAcao
        Call InitializeComponent()
    End Sub

    Private Sub ConfirmarUsuarioBT_Click(sender As Object, e As EventArgs) Handles ConfirmarUsuarioBT.Click
        Call Login()
    End Sub

    Private Sub SenhaTB_KeyDown(sender As Object, e As KeyEventArgs) Handles SenhaTB.KeyDown
        If e.KeyCode = Keys.Enter Then
            If ConfirmarUsuarioBT.Enabled = True Then
                Call Login()
            End If

        End If
    End Sub

    Private Sub Login()
        ' The button is disabled for the whole attempt, and the Enter handler checks Enabled, so a
        ' second login cannot start while one is running; each failure path turns the button back
        ' on.
        ConfirmarUsuarioBT.Enabled = False
        ConfirmarUsuarioBT.Text = "CARREGANDO ..."
        Dim usuario As New modelBrilatra.Usuario()
        Dim estabelecimento As New modelBrilatra.Estabelecimento()
        Dim lista = New List(Of modelBrilatra.Estabelecimento)
        Try
            usuario = usuario.login(EmailTB.Text, SenhaTB.Text)

            ' An idusuario of 0 is how a rejected email or password shows up here; the form stays
            ' open so the user can try again.
            If (usuario.idusuario = 0) Then
                MsgBox("Email ou Senha Invalidos! Tente Novamente!")
                ConfirmarUsuarioBT.Enabled = True
                ConfirmarUsuarioBT.Text = "CONFIRMAR"

                Exit Sub
            End If

            ' Only store administrators need the store list; for any other role the list stays
            ' empty.
            If (usuario.funcao = "Administrador Loja") Then
                lista = estabelecimento.RetornaListaDeEstabelecimento(usuario, "")
            End If

            ' For example, a store administrator whose list has stores 3 and 7 passes only when
            ' moduloGerenciador.id_estabelecimento is 3 or 7, while a Brilatra administrator
            ' passes whatever the store.
            If ((usuario.funcao = "Administrador Loja") AndAlso (lista.Exists(Function(x) x.id_estabelecimento = moduloGerenciador.id_estabelecimento))) OrElse usuario.funcao = "Administrador Brilatra" Then
                If (Acao = "C") Then
                    Dim form = New frmConfiguracao()
                    ' The form is closed before the modal ShowDialog call, so the follow-up screen
                    ' stays open after this form is gone.
                    Call Me.Close()
                    Call form.ShowDialog()
                ElseIf (Acao = "S") Then
                    Dim form = New frmImportSincTaltatix()
                    Call Me.Close()
                    Call form.ShowDialog()
                End If
            Else
                MsgBox("Seu Usuario Não tem permissão para essa ação!")
                Call Me.Close()
            End If


        Catch ex As Exception
            MsgBox("Erro ao realizar login. Detalhes: " & ex.Message)
            moduloGerenciador.insereLog("Erro ao realizar login. Detalhes: " & ex.Message)
            ConfirmarUsuarioBT.Enabled = True
            ConfirmarUsuarioBT.Text = "CONFIRMAR"

        End Try
    End Sub

End Class
