''' <summary>
''' A platform user (table usuario). funcao is "Administrador Loja" (administers the stores linked
''' in usuario_estabelecimento) or "Administrador Brilatra".
''' </summary>
Public Class Usuario
    Public Property idusuario As Integer = 0
    Public Property funcao As String = ""

    ''' <summary>
    ''' The user whose e-mail and password match; idusuario 0 when none does.
    ''' </summary>
    Public Function login(email As String, senha As String) As Usuario
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim usuario As New Usuario
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "select idusuario, funcao from usuario where email=@email and senha=@senha"
            cmd.Parameters.AddWithValue("@email", email)
            cmd.Parameters.AddWithValue("@senha", senha)
            Using dr = cmd.ExecuteReader
                If dr.Read Then
                    usuario.idusuario = dr("idusuario")
                    usuario.funcao = dr("funcao").ToString
                End If
            End Using
            Return usuario
        Catch ex As Exception
            Throw New Exception("Erro ao realizar login. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function
End Class
