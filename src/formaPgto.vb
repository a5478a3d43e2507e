' Represents a payment form kept in the TICKET table, and loads or registers it through SqlClient.
' The two select methods fill this object from the first matching row and read the BAIRRO column
' into tipo. cadastraFormaBrilatra creates the form for each store when no row has the given
' external id yet. Each method opens its own connection, closes it in Finally and rewraps any
' error in a new exception that carries the original message.
Imports System.Data.SqlClient

Public Class formaPgto

    Public Property codigo As String
        Get
            Return _codigo
        End Get
        Set(ByVal value As String)
            ' Numeric input is stored right-aligned in three characters: "7" becomes "  7", while
            ' "1234" keeps only its last three digits, "234". Anything else becomes empty.
            If IsNumeric(value) Then
                _codigo = Right(Space(3) + CStr(CInt(value)), 3)
            Else
                _codigo = ""
            End If
        End Set
    End Property
    Public Property nome As String = ""
    Public Property tipo As String = ""
    Public Property idFormaBrilatra As Integer
    Private _codigo As String
    Public Function selecionar(cod As String) As Boolean
        'seta variaveis
        Dim cmd As New SqlCommand

        Try
            'pega conexão
            cmd.Connection = New SqlClient.SqlConnection(dados.GetConSQL)

            cmd.CommandText = "SELECT CODIGO, NOME, BAIRRO, IDFORMABRILATRA FROM TICKET WHERE CODIGO=@CODIGO "
            ' The filter uses the codigo already held by this object, so codigo must be set before
            ' the call.
            cmd.Parameters.Add("@codigo", SqlDbType.VarChar).Value = Me.codigo
            cmd.Connection.Open()
            Dim rs As SqlDataReader = cmd.ExecuteReader

            If rs.HasRows Then
                rs.Read()
                ' Assigning through the property pads the value read from the database again.
                Me.codigo = rs("codigo")
                Me.nome = mCstr(rs("nome"))
                Me.tipo = mCstr(rs("bairro"))
                Me.idFormaBrilatra = mCint(rs("IDFORMABRILATRA"))

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar forma. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    Public Function selecionarByIdFormaBrilatra(ByVal idFormaBrilatra As Integer) As Boolean
        'seta variaveis
        Dim cmd As New SqlCommand

        Try
            'pega conexão
            cmd.Connection = New SqlClient.SqlConnection(dados.GetConSQL)


            cmd.CommandText = "SELECT CODIGO, NOME, BAIRRO, IDFORMABRILATRA FROM TICKET WHERE IDFORMABRILATRA=@IDFORMABRILATRA "
            cmd.Parameters.Add("@IDFORMABRILATRA", SqlDbType.VarChar).Value = idFormaBrilatra

            cmd.Connection.Open()
            Dim rs As SqlDataReader = cmd.ExecuteReader

            If rs.HasRows Then
                rs.Read()
                Me.codigo = rs("codigo")
                Me.nome = mCstr(rs("nome"))
                Me.tipo = mCstr(rs("bairro"))
                Me.idFormaBrilatra = mCint(rs("IDFORMABRILATRA"))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar forma. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function
    Public Function cadastraFormaBrilatra(idformaBrilatra As Integer, nomeforma As String) As Boolean
        'seta variaveis
        Dim cmd As New SqlCommand

        Try
            'pega conexão
            cmd.Connection = New SqlClient.SqlConnection(dados.GetConSQL)

            cmd.CommandText = "SELECT CODIGO FROM TICKET WHERE IDFORMABRILATRA=@IDFORMABRILATRA "
            cmd.Parameters.Add("@IDFORMABRILATRA", SqlDbType.VarChar).Value = idformaBrilatra
            cmd.Connection.Open()
            ' ExecuteScalar returns Nothing when no row matches, which lets the insert run. An
            ' existing row with a positive codigo ends the call with True.
            Dim contador As Object = cmd.ExecuteScalar
            If Not IsNothing(contador) Then
                If contador > 0 Then
                    Return True
                End If
            End If

            ' Adds one row per codloja, and each row takes that store's highest codigo plus one,
            ' padded to three characters. A store whose top code is "  9" gets " 10". bairro,
            ' banco and codfinalizadora are fixed values.
            cmd.CommandText = "insert into TICKET (codigo,nome,bairro,banco,codloja,codfinalizadora,idformabrilatra) " & _
                                  "Select RIGHT('   '+rtrim(ltrim(max(Convert(Int,codigo))+1)),3),@nomeforma,'CARTAO','999',CODLOJA,'05',@idformabrilatra From Ticket Group By Codloja"
            ' @IDFORMABRILATRA stays on the command from the lookup and also feeds the insert.
            cmd.Parameters.Add("@nomeforma", SqlDbType.VarChar).Value = nomeforma
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar forma. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

End Class
