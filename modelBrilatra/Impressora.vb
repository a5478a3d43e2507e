''' <summary>
''' The store's delivery-ticket printer (table impressora), referenced by
''' Estabelecimento.idImpressora.
''' </summary>
Public Class Impressora
    Public Property idImpressora As Integer = 0
    Public Property caminho As String = ""
    Public Property pulo As Integer = 0
    Public Property nroColunas As Integer = 48
    Public Property guilhotina As String = "N"
    Public Property controleDeFluxo As String = "N"

    ''' <summary>
    ''' Loads the printer. False when no row has this id.
    ''' </summary>
    Public Function selecionar(id As Integer) As Boolean
        ' No row returns False and leaves the current values, including the defaults of a new
        ' object. pulo and nroColunas are assigned directly, so a NULL in either raises a cast
        ' error.
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "select idImpressora, caminho, pulo, nroColunas, guilhotina, controleDeFluxo from impressora where idImpressora=@id"
            cmd.Parameters.AddWithValue("@id", id)
            Using dr = cmd.ExecuteReader
                If Not dr.Read Then Return False
                Me.idImpressora = dr("idImpressora")
                Me.caminho = dr("caminho").ToString
                Me.pulo = dr("pulo")
                Me.nroColunas = dr("nroColunas")
                Me.guilhotina = dr("guilhotina").ToString
                Me.controleDeFluxo = dr("controleDeFluxo").ToString
                Return True
            End Using
        Catch ex As Exception
            Throw New Exception("Erro ao selecionar impressora. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts the printer and sets idImpressora to the new row's id.
    ''' </summary>
    Public Function inserir() As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "insert into impressora (caminho, pulo, nroColunas, guilhotina, controleDeFluxo) values (@caminho, @pulo, @nroColunas, @guilhotina, @controleDeFluxo)"
            ' Adds the five parameters shared with atualizar. A new column must be added here and
            ' in both SQL texts.
            parametros(cmd)
            If cmd.ExecuteNonQuery > 0 Then
                ' The Long from LastInsertedId is narrowed to Integer. The new key lets a later
                ' atualizar find this row.
                Me.idImpressora = cmd.LastInsertedId
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw New Exception("Erro ao inserir impressora. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Keyed on idImpressora. A printer that was never inserted or loaded still holds 0, and the
    ''' update then targets key 0.
    ''' </summary>
    Public Function atualizar() As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Try
            cmd.Connection = New MySqlConnector.MySqlConnection(conexao.cnmySQL)
            cmd.Connection.Open()
            cmd.CommandText = "update impressora set caminho=@caminho, pulo=@pulo, nroColunas=@nroColunas, guilhotina=@guilhotina, controleDeFluxo=@controleDeFluxo where idImpressora=@id"
            parametros(cmd)
            ' The parameter is added after parametros. Parameters are matched by name, so their
            ' order does not matter.
            cmd.Parameters.AddWithValue("@id", Me.idImpressora)
            Return cmd.ExecuteNonQuery > 0
        Catch ex As Exception
            Throw New Exception("Erro ao atualizar impressora. Detalhes: " & ex.Message)
        Finally
            cmd.Connection.Close()
        End Try
    End Function

    Private Sub parametros(cmd As MySqlConnector.MySqlCommand)
        With cmd.Parameters
            .AddWithValue("@caminho", Me.caminho)
            .AddWithValue("@pulo", Me.pulo)
            .AddWithValue("@nroColunas", Me.nroColunas)
            .AddWithValue("@guilhotina", Me.guilhotina)
            .AddWithValue("@controleDeFluxo", Me.controleDeFluxo)
        End With
    End Sub
End Class
